' Lists the files attached to one document (mIndiceDocumento) of one company (mEmpresa) and lets
' the user attach, save, open or delete them. Cargar must be called first: it stores both ids,
' builds the toolbar and grid columns, and then fills the grid. Every toolbar button routes to
' btn_Click, which picks an action by the clicked item's name. Files are stored compressed
' together with their original size, and Guardar and AbrirArchivo pass that size back when
' decompressing.
Imports System.IO

Public Class frm_grComprobantesFiscales
    Private mCargando As Boolean = False
    Private mIndiceDocumento As Long
    Private mEmpresa As Long
    ''' <summary>
    ''' Stays True from construction until FormClosing fires, so other code can check whether this
    ''' window is still open.
    ''' </summary>
    Public Abierto As Boolean = True


    ''' <summary>
    ''' The parameters shadow the fields of the same names, hence the Me. qualification.
    ''' CargarHerramientas must run before CargarDatos, because CargarDatos writes into the grid
    ''' columns it creates.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mIndiceDocumento As Long)
        Me.mIndiceDocumento = mIndiceDocumento
        Me.mEmpresa = mEmpresa

        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, False, Nothing)
        CargarHerramientas()
        CargarDatos()

        mCargando = True
    End Sub

    ''' <summary>
    ''' Only records that the form is closing; it does not cancel the close.
    ''' </summary>
    Private Sub frm_grComprobantesFiscales_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Abierto = False
    End Sub

    ''' <summary>
    ''' Two buttons appear only when LicenseManager grants their permission for mEmpresa, and the
    ''' rest always appear. btn_Click compares item names against these same strings, so each
    ''' button's string and its Case must be changed together.
    ''' </summary>
    Private Sub CargarHerramientas()
        AppGlobals.AddToolStripSeparator(tsOpciones, StringTable.GetString(-943682002), String.Empty)

        If LicenseManager.HasPermission(StringTable.GetString(-943580460), mEmpresa) Then
            AppGlobals.AddToolStripButton(String.Empty, tsOpciones, StringTable.GetString(-943642693), 8, StringTable.GetString(-943642693), String.Empty, 0, AddressOf btn_Click, String.Empty, 1)
        End If

        AppGlobals.AddToolStripButton(String.Empty, tsOpciones, StringTable.GetString(-943682526), 2, StringTable.GetString(-943682526), String.Empty, 0, AddressOf btn_Click, String.Empty, 1)
        AppGlobals.AddToolStripButton(String.Empty, tsOpciones, StringTable.GetString(-943681577), 48, StringTable.GetString(-943681577), String.Empty, 0, AddressOf btn_Click, String.Empty, 1)
        AppGlobals.AddToolStripSeparator(tsOpciones, StringTable.GetString(-943671815), String.Empty)
        If LicenseManager.HasPermission(StringTable.GetString(-943586040), mEmpresa) Then
            AppGlobals.AddToolStripButton(String.Empty, tsOpciones, StringTable.GetString(-943684690), 3, StringTable.GetString(-943684690), String.Empty, 0, AddressOf btn_Click, String.Empty, 1)
        End If

        ' The column keys passed here are the keys CargarDatos uses to look up cells.
        AppGlobals.AddGridColumn(Nombre, dg, StringTable.GetString(-943586001), 1, 300, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, dg, StringTable.GetString(-943585997), 2, 130, DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.FechaHora, 0, String.Empty)
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return StringTable.GetString(-943580491)
        End Get
    End Property


    ''' <summary>
    ''' Setting RowCount to the query's row count first makes lngPos run from 0 to n-1 in query
    ''' order, and it resizes the grid on every reload after an attach or delete.
    ''' </summary>
    Private Sub CargarDatos()
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943585980) & mIndiceDocumento, True)

            dg.RowCount = dt.Rows.Count

            Dim lngPos As Integer = 0
            For Each drItem As DataRow In dt.Rows
                With dg.Rows(lngPos).Cells
                    .Item(StringTable.GetString(-943585891)).Value = drItem.Item(StringTable.GetString(-943716409))
                    .Item(StringTable.GetString(-943585887)).Value = drItem.Item(StringTable.GetString(-943717850))
                End With
                ' The row's record id is kept in Tag as a Long; CLng raises an error if that field
                ' is DBNull.
                dg.Rows(lngPos).Tag = CLng(drItem.Item(StringTable.GetString(-943717056)))
                lngPos += 1
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A name that matches no Case does nothing.
    ''' </summary>
    Private Sub btn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case StringTable.GetString(-943642693)
                Adjuntar()
            Case StringTable.GetString(-943684690)
                EliminarArchivoRelacionado()
            Case StringTable.GetString(-943681577)
                Guardar()
            Case StringTable.GetString(-943682526)
                AbrirArchivo()
        End Select
    End Sub

    ''' <summary>
    ''' An empty path from the dialog means the user cancelled. The uncompressed length from
    ''' FileInfo is saved beside the compressed bytes for later decompression. Any error is shown as
    ''' a message, and the grid is reloaded either way.
    ''' </summary>
    Private Sub Adjuntar()
        Dim strArchivo As String = AppGlobals.Functions.AbrirArchivo(StringTable.GetString(-943585870), StringTable.GetString(-943585825), StringTable.GetString(-943585798), String.Empty)

        If strArchivo.Length = 0 Then Exit Sub

        Try
            Dim bteFile() As Byte = AppGlobals.Functions.Comprimir(File.ReadAllBytes(strArchivo))
            Dim fiItem As New IO.FileInfo(strArchivo)
            Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943585803), StringTable.GetString(-943681577), True, True)
                Dim dr As DataRow = dt.NewRow
                ' Defaults are applied first, so the explicit assignments below override them.
                AppGlobals.Connection.ValoresPredeterminados(dt, dr)
                dt.Rows.Add(dr)
                dr.Item(StringTable.GetString(-943717296)) = mIndiceDocumento
                dr.Item(StringTable.GetString(-943717029)) = bteFile
                dr.Item(StringTable.GetString(-943716409)) = fiItem.Name
                ' The timestamp comes from the server, not the local clock.
                dr.Item(StringTable.GetString(-943717850)) = AppGlobals.Connection.HoraServidor
                dr.Item(StringTable.GetString(-943717558)) = LicenseManager.CurrentUser.ID
                dr.Item(StringTable.GetString(-943718184)) = fiItem.Length
                AppGlobals.Connection.Guardar(StringTable.GetString(-943681577), True)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, StringTable.GetString(-943712925))
        End Try

        CargarDatos()
    End Sub

    Private Sub EliminarArchivoRelacionado()
        ' A zero id means there is no usable selection, so nothing happens.
        Dim lngIndice As Long = AppGlobals.Functions.ItemID(dg)
        If lngIndice = 0 Then Exit Sub

        ' DefaultButton2 makes No the default, so pressing Enter does not delete. The answer is
        ' also kept in AppGlobals.LastMsgBoxResult.
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 1, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString(-943712925))
        If AppGlobals.LastMsgBoxResult = vbNo Then Exit Sub

        ' The id is placed between two statement fragments, and the grid is reloaded afterwards so
        ' the deleted row disappears.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943586261) & lngIndice & StringTable.GetString(-943703518), False)

        CargarDatos()
    End Sub


    Private Sub Guardar()
        Dim lngIndice As Long = AppGlobals.Functions.ItemID(dg)
        If lngIndice = 0 Then Exit Sub
        If dg.SelectedRows.Count = 0 Then Exit Sub
        ' The selected row's name cell supplies the suggested file name for the save dialog.
        Dim strNombre As String = dg.SelectedRows(0).Cells(StringTable.GetString(-943585891)).Value
        Dim strArchivo As String = AppGlobals.Functions.GuardarArchivo(StringTable.GetString(-943586228), StringTable.GetString(-943585825), StringTable.GetString(-943585798), strNombre)

        If strArchivo = String.Empty Then Exit Sub

        Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943586218) & lngIndice, True)
            ' Assumes the lookup by id returns at least one row; an empty result raises an error
            ' here.
            Dim dr As DataRow = dt.Rows(0)
            Try
                ' Any existing file at the chosen path is removed before the new bytes are
                ' written. A failure in either step is reported and leaves the grid unchanged.
                File.Delete(strArchivo)
                File.WriteAllBytes(strArchivo, AppGlobals.Functions.Descomprimir(dr.Item(StringTable.GetString(-943717029)), dr.Item(StringTable.GetString(-943718184))))
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, StringTable.GetString(-943712925))
            End Try
        End Using
    End Sub

    Private Sub AbrirArchivo()
        Dim lngIndice As Long = AppGlobals.Functions.ItemID(dg)
        If lngIndice = 0 Then Exit Sub
        If dg.SelectedRows.Count = 0 Then Exit Sub
        Dim strNombre As String = dg.SelectedRows(0).Cells(StringTable.GetString(-943585891)).Value

        Using dt As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943586218) & lngIndice, True)
            Dim dr As DataRow = dt.Rows(0)
            Try
                ' GetFileName drops any directory part of the stored name, so the copy is always
                ' written into the temp folder.
                Dim strArchivo As String = Path.Combine(Path.GetTempPath, Path.GetFileName(strNombre))
                File.Delete(strArchivo)
                File.WriteAllBytes(strArchivo, AppGlobals.Functions.Descomprimir(dr.Item(StringTable.GetString(-943717029)), dr.Item(StringTable.GetString(-943718184))))
                ' The file is written first, then opened by passing its quoted path to Shell with
                ' focus.
                Shell(StringTable.GetString(-943586174) & ControlChars.Quote & strArchivo & ControlChars.Quote, AppWinStyle.NormalFocus)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Information, StringTable.GetString(-943712925))
            End Try
        End Using
    End Sub

End Class
