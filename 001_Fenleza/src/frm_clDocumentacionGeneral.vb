' A form that lists TbEDocumento records linked to one client in a single grid, and lets the user
' open the selected record either in a separate form or in the embedded documentation control.
' Cargar first stores the company and client keys, then builds the grid columns and toolbar, and
' only then fills the rows. The grid is filled from three queries in sequence that share one
' running row index. Identifiers are stored in cell Tags while loading, and pEliminarMovimiento
' reads them back from the selected row. Toolbar clicks and cell double-clicks are routed into
' pEliminarMovimiento with action code 1 or 2.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_clDocumentacionGeneral

    ''' <summary>
    ''' Client key used as the filter in all three loading queries, and as the owner key when a
    ''' Cliente row is opened in the documentation control.
    ''' </summary>
    Private mVariableGlobalCliente As Long = 0
    Private mVariableGlobalTipoCliente As dcTipoObjeto
    ''' <summary>
    ''' Company key used by the third query, the documentation control start-up, the permission
    ''' checks and the form opened for action 1.
    ''' </summary>
    Private mVariableGlobalEmpresa As Long

    Private Sub frm_clDocumentacionGeneral_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Icon = AppGlobals.MainForm.Icon
    End Sub

    ''' <summary>
    ''' The fields must be set before the two calls, because the layout step passes the company to
    ''' the documentation control and the loader filters on the client.
    ''' </summary>
    Public Sub Cargar(ByVal mEmpresa As Long, ByVal mIndiceCliente As Long, ByVal mTipoCliente As dcTipoObjeto)

        mVariableGlobalEmpresa = mEmpresa
        mVariableGlobalCliente = mIndiceCliente
        mVariableGlobalTipoCliente = mTipoCliente

        ' The layout step must come first, because the loader addresses cells by column name and
        ' would fail if those columns did not exist.
        Call pDiseñoVistaGeneral()
        Call pCargarTablaMovimientos()

    End Sub

    Private Sub pDiseñoVistaGeneral()

        ' Clearing the columns stops a repeated Cargar from adding the same columns twice.
        dgw_Datos.Columns.Clear()

        dgw_Datos.SuspendLayout()

        ' These column names are the keys that the loader and pEliminarMovimiento use to read and
        ' write cell Values and Tags.
        AppGlobals.AddGridColumn(mNombreFormulario(), dgw_Datos, "colAnadir", 1, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, "")

        AppGlobals.AddGridColumn(mNombreFormulario(), dgw_Datos, "colNDias", 2, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, "")

        AppGlobals.AddGridColumn(mNombreFormulario(), dgw_Datos, "colDescripcion", 3, 120, DataGridViewContentAlignment.NotSet, tvTipoCampo.TextoMultilinea, 0, "")

        AppGlobals.AddGridColumn(mNombreFormulario(), dgw_Datos, "Descripcion", 4, 100, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, "")

        AppGlobals.AddGridColumn(mNombreFormulario(), dgw_Datos, "colNombreDocumento", 6, 180, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, "")

        AppGlobals.AddGridColumn(mNombreFormulario(), dgw_Datos, "colNombreProceso", 5, 180, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, "")

        AppGlobals.AddGridColumn(mNombreFormulario(), dgw_Datos, "colNombreDocumento_Referencia", 7, 180, DataGridViewContentAlignment.NotSet, tvTipoCampo.Texto, 0, "")

        ' This hides the column at collection index 1. Hidden cells still keep the Value and Tag
        ' set during loading.
        dgw_Datos.Columns(1).Visible = False

        dgw_Datos.ResumeLayout()

        ' Every button is wired to HMenu, which switches on the Name given here, so each name must
        ' match a Case string there.
        AppGlobals.AddToolStripButton(mNombreFormulario(), ToolStrip1, "btnAnadir", 2, "&Añadir Documentación", "", 0, AddressOf HMenu, "", 1)

        AppGlobals.AddToolStripButton(mNombreFormulario(), ToolStrip1, "btnQuitar", 3, "", "", 0, AddressOf HMenu, "", 1)

        AppGlobals.AddToolStripSeparator(ToolStrip1, "separador", "")

        AppGlobals.AddToolStripButton("", ToolStrip1, "btnActualizar", 15, "btnActualizar", "", 0, AddressOf HMenu, "", 1)

        Call AppGlobals.Languages.CargarOpcionesVentana(Me, 1, mNombreFormulario(), False, True, Nothing, False, Nothing)

        ' The embedded control is started against the company. pEliminarMovimiento later refills
        ' it for each selected row.
        ocxDocumentacion1.Iniciar(My.Application.Info, mVariableGlobalEmpresa, dcTipoObjeto.Empresa)

        ocxDocumentacion1.MostrarGuardar(False)

    End Sub

    ''' <summary>
    ''' Quitar runs action 1, Anadir runs action 2 (the same as a double-click), and Actualizar
    ''' rebuilds the grid. DirectCast expects a ToolStripItem, and each button added in the layout
    ''' step is one.
    ''' </summary>
    Private Sub HMenu(ByVal sender As Object, ByVal e As EventArgs)
        Select Case DirectCast(sender, ToolStripItem).Name
            Case "btnQuitar"
                Call pEliminarMovimiento(1)
            Case "btnActualizar"
                Call pCargarTablaMovimientos()
            Case "btnAnadir"
                Call pEliminarMovimiento(2)
        End Select
    End Sub

    ''' <summary>
    ''' The form name is the key passed to the column, button and translated-message helpers.
    ''' </summary>
    Private Function mNombreFormulario() As String
        Return Me.Name
    End Function

    ''' <summary>
    ''' Each pass adds the query's row count to RowCount up front and then fills rows by index. When
    ''' a record is skipped, RowCount drops by one and the index steps back, so the next record
    ''' reuses the slot. Example: three records with the second skipped gives RowCount 3 then 2, and
    ''' the index goes 0, 1, 1, 2, so records one and three land in rows 0 and 1.
    ''' </summary>
    Private Sub pCargarTablaMovimientos()

        ' Emptying the grid first makes a refresh replace the rows instead of appending to them.
        dgw_Datos.RowCount = 0

        ' All three blocks share this index, so each block starts writing where the previous one
        ' stopped.
        Dim lIndiceFila As Integer = 0

        ' The first source is records keyed to this client with TipoTabla equal to Cliente. The
        ' LEFT JOIN keeps records that have no matching model row.
        Using lDatosDocumentosInferior As DataTable = AppGlobals.Connection.Consultar("Select TbEDocumento.*, TbDDocumentoModelo.Descripcion as Referencia From TbEDocumento LEFT JOIN TbDDocumentoModelo ON TbDDocumentoModelo.Codigo = TbEDocumento.IndiceDocumentoModelo Where ClaveTabla = " & mVariableGlobalCliente & " And TipoTabla = " & dcTipoObjeto.Cliente & " ", True)

            dgw_Datos.RowCount += lDatosDocumentosInferior.Rows.Count

            For Each tFila As DataRow In lDatosDocumentosInferior.Rows

                Dim mEncontrado As Boolean = False
                ' The duplicate scan also visits pre-allocated rows that are not yet filled. Their
                ' colNDias Tag is Nothing, and CLng turns that into 0, so a record whose
                ' IdTbLineaFlujoTrabajo is 0 counts as already present. A DBNull in that column
                ' makes CLng throw.
                For Each tFilaBusqueda As DataGridViewRow In dgw_Datos.Rows

                    If CLng(tFilaBusqueda.Cells("colNDias").Tag) = CLng(tFila("IdTbLineaFlujoTrabajo")) Then

                        mEncontrado = True

                    End If

                Next

                ' The Tags written here are what pEliminarMovimiento reads: colNombreProceso gives
                ' the row kind, colDescripcion gives the line key (0 here), and colNDias gives the
                ' folder key.
                If mEncontrado = False Then

                    With dgw_Datos.Rows(lIndiceFila).Cells

                        .Item("colAnadir").Value = AppGlobals.Languages.MensajePantallaReferencia(mNombreFormulario(), "Traducir_408", 1, "")

                        .Item("colAnadir").Tag = dcTipoObjeto.Trayecto

                        .Item("colNombreProceso").Value = tFila("NombreDocumento")
                        .Item("colNombreProceso").Tag = CLng(tFila("IndiceSubLinea"))

                        ' When Descripcion is null, the description cell is left empty.
                        If Not tFila.IsNull("Descripcion") Then .Item("colDescripcion").Value = LicenseManager.DecodeCipherText(CStr(tFila("colDescripcion")))

                        .Item("colDescripcion").Tag = 0

                        .Item("colNDias").Tag = CLng(tFila("IdTbLineaFlujoTrabajo"))

                        .Item("colNombreDocumento").Value = tFila("colNDias")

                    End With

                    dgw_Datos.Rows(lIndiceFila).Tag = CLng(tFila("Codigo"))

                Else
                    dgw_Datos.RowCount -= 1
                    lIndiceFila -= 1
                End If

                lIndiceFila += 1

            Next

        End Using

        ' The second source matches on fixed FlujoTrabajo and NombreDocumento values plus the
        ' client key in IndiceSubLinea.
        Using lDatosDocumentoSuperior As DataTable = AppGlobals.Connection.Consultar("Select * From TbEDocumento Where FlujoTrabajo = " & CByte(4) _
                                                   & " And NombreDocumento = " & dcTipoObjeto.Trayecto _
                                                   & " And IndiceSubLinea = " & mVariableGlobalCliente, True)

            ' Rows are reserved for every record and trimmed back for each record that is skipped
            ' below.
            dgw_Datos.RowCount += lDatosDocumentoSuperior.Rows.Count

            For Each tFila As DataRow In lDatosDocumentoSuperior.Rows

                With dgw_Datos.Rows(lIndiceFila).Cells

                    ' A record is kept when IdCliente or IdExpediente is present. IdCliente takes
                    ' precedence when both are present.
                    If Not tFila.IsNull("IdCliente") Or Not tFila.IsNull("IdExpediente") Then

                        .Item("colAnadir").Value = AppGlobals.Languages.MensajePantallaReferencia(mNombreFormulario(), "Traducir_408", 2, "")
                        .Item("colAnadir").Tag = dcTipoObjeto.Trayecto

                        .Item("colNombreProceso").Value = tFila("NombreDocumento")
                        .Item("colNombreProceso").Tag = CLng(tFila("IndiceSubLinea"))

                        If Not tFila.IsNull("Descripcion") Then .Item("colDescripcion").Value = LicenseManager.DecodeCipherText(CStr(tFila("colDescripcion")))

                        If Not tFila.IsNull("IdCliente") Then
                            .Item("colDescripcion").Tag = CLng(tFila("IdCliente"))
                            .Item("colNDias").Value = tFila("colNDias")
                        ElseIf Not tFila.IsNull("IdExpediente") Then
                            ' IdExpediente is split on "-": the first part must be numeric and
                            ' becomes the key Tag, and the second part is displayed. For example,
                            ' "15-A7" gives Tag 15 and shows "A7". A value with no "-" makes
                            ' PartesExpediente(1) throw.
                            Dim PartesExpediente() As String = Split(CStr(tFila("IdExpediente")), "-")
                            .Item("colDescripcion").Tag = CLng(PartesExpediente(0))
                            .Item("colNDias").Value = PartesExpediente(1)
                        End If

                        .Item("colNDias").Tag = CLng(tFila("IdTbLineaFlujoTrabajo"))
                        .Item("colNombreDocumento").Value = tFila("colNDias")

                        dgw_Datos.Rows(lIndiceFila).Tag = CLng(tFila("Codigo"))

                    Else

                        ' A record with neither IdCliente nor IdExpediente gives its slot back in
                        ' the same way as the first block.
                        dgw_Datos.RowCount -= 1
                        lIndiceFila -= 1

                    End If

                End With

                lIndiceFila += 1

            Next

        End Using

        ' The third source matches a fixed ClaveModuloInterno value, the company and the client.
        ' None of its records are filtered or skipped.
        Using lDatosDoc As DataTable = AppGlobals.Connection.Consultar("Select * From TbEDocumento Where ClaveModuloInterno = " & 11 _
                                                   & " And ClaveModuloGeneral = " & mVariableGlobalEmpresa _
                                                   & " And ClaveExpediente = " & mVariableGlobalCliente, True)

            dgw_Datos.RowCount += lDatosDoc.Rows.Count

            For Each tFila As DataRow In lDatosDoc.Rows

                With dgw_Datos.Rows(lIndiceFila).Cells

                    .Item("colAnadir").Value = AppGlobals.Languages.MensajePantallaReferencia(mNombreFormulario(), "Traducir_408", 3, "")

                    .Item("colAnadir").Tag = CLng(tFila("TipoDocumento"))

                    .Item("colNombreDocumento_Referencia").Value = tFila("TituloModelo")
                    ' Only this block tags the reference column. Rows from the first two blocks
                    ' leave it Nothing, which CLng in pEliminarMovimiento reads as 0.
                    .Item("colNombreDocumento_Referencia").Tag = CLng(tFila("IdTipoDocumento"))

                    .Item("colNombreProceso").Value = tFila("NombreDocumento")
                    .Item("colNombreProceso").Tag = CLng(tFila("IndiceSubLinea"))

                    If Not tFila.IsNull("Descripcion") Then .Item("colDescripcion").Value = LicenseManager.DecodeCipherText(CStr(tFila("colDescripcion")))

                    ' In this block the line key read by pEliminarMovimiento comes from TipoSerie.
                    .Item("colDescripcion").Tag = CLng(tFila("TipoSerie"))

                    .Item("colNDias").Value = tFila("colNDias")

                    .Item("colNDias").Tag = CLng(tFila("IdTbLineaFlujoTrabajo"))

                    .Item("colNombreDocumento").Value = tFila("colNDias")

                End With

                dgw_Datos.Rows(lIndiceFila).Tag = CLng(tFila("Codigo"))

                lIndiceFila += 1

            Next

        End Using

    End Sub

    ''' <summary>
    ''' The method works on the first selected row and does nothing when no row is selected. Action
    ''' 1 opens a separate form or shows a notice, depending on the row kind. Action 2 loads the row
    ''' into the embedded documentation control.
    ''' </summary>
    Private Sub pEliminarMovimiento(ByVal mAccion As Byte)

        If dgw_Datos.SelectedRows.Count = 0 Then Exit Sub

        Dim TipoAnadir As Integer = CInt(dgw_Datos.SelectedRows.Item(0).Cells.Item("colAnadir").Tag)

        Dim mCodigoDocumentoInferior As Long = CLng(dgw_Datos.SelectedRows.Item(0).Cells.Item("colNombreDocumento_Referencia").Tag)

        ' The row kind is the IndiceSubLinea value stored during loading, read as a dcTipoObjeto.
        Dim idModeloDocumento As dcTipoObjeto = CType(dgw_Datos.SelectedRows.Item(0).Cells.Item("colNombreProceso").Tag, dcTipoObjeto)
        Dim idBloqueDocumento As Long = CLng(dgw_Datos.SelectedRows.Item(0).Cells.Item("colDescripcion").Tag)
        Dim IdCarpeta As Long = CLng(dgw_Datos.SelectedRows.Item(0).Cells.Item("colNDias").Tag)

        Select Case mAccion
            Case 1

                Select Case idModeloDocumento

                    Case dcTipoObjeto.Mision, dcTipoObjeto.Trayecto
                        ' Two lookups are made: the line named by the row, then the line at its
                        ' IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo. That second line's
                        ' IndiceSubLinea, IndiceDocumentoModelo and the object itself are passed
                        ' to the opened form.
                        Dim lDatosDocumentoPrincipal_aux As New clsLineaFlujoTrabajo(idBloqueDocumento, AppGlobals.Connection)
                        Dim lDatosDocumentoPrincipal As New clsLineaFlujoTrabajo(lDatosDocumentoPrincipal_aux.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)
                        Call AppGlobals.OpenFormByName("Descartar_Borrado", mVariableGlobalEmpresa, lDatosDocumentoPrincipal.IndiceSubLinea, 0, lDatosDocumentoPrincipal.IndiceDocumentoModelo, 0, 0, 0, lDatosDocumentoPrincipal, Nothing, Nothing, Nothing, False, 0, 0, 0)
                        lDatosDocumentoPrincipal.Dispose()

                    Case dcTipoObjeto.Cliente
                        ' Cliente rows get a translated notice and leave without opening anything.
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(mNombreFormulario(), "Traducir_409", 1, ""), MsgBoxStyle.Information, "Aviso")
                        Exit Sub

                    ' These kinds, and any kind not listed, do nothing for action 1.
                    Case dcTipoObjeto.Apunte, dcTipoObjeto.CentroCoste, dcTipoObjeto.Delegacion, dcTipoObjeto.FlujoTrabajo, dcTipoObjeto.Recurso, dcTipoObjeto.Atributo,
                    dcTipoObjeto.Documento, dcTipoObjeto.HistoricoAcciones, dcTipoObjeto.Proveedor, dcTipoObjeto.Proyecto, dcTipoObjeto.Empresa, dcTipoObjeto.Contacto

                End Select

            Case 2

                ' This uses the same two-step lookup as action 1 to reach the starting line.
                Dim lDatosLineaFlujoTrabajo As New clsLineaFlujoTrabajo(idBloqueDocumento, AppGlobals.Connection)

                Dim lDatosDocumentoPrincipal As New clsLineaFlujoTrabajo(lDatosLineaFlujoTrabajo.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, AppGlobals.Connection)

                Dim TipoCodigoDocumento As Boolean = False

                ' For the four listed module types, the flag is set from the company permission
                ' check. For any other module it stays False. The flag is passed as the last
                ' argument to AgregarDocumentos.
                Select Case AppGlobals.Variables.TipoModuloGeneral(lDatosDocumentoPrincipal.TipoDocumentoModelo)
                    Case dcTipoObjeto.ModuloCompras
                        TipoCodigoDocumento = LicenseManager.HasPermission("Documentacion>Alta>EmpresaImporte>Codigo", mVariableGlobalEmpresa)
                    Case dcTipoObjeto.ModuloFacturacion
                        TipoCodigoDocumento = LicenseManager.HasPermission("Documentacion>Alta>EmpresaImporte>Codigo", mVariableGlobalEmpresa)
                    Case dcTipoObjeto.ModuloPagos
                        TipoCodigoDocumento = LicenseManager.HasPermission("Documentacion>Alta>EmpresaImporte>Codigo", mVariableGlobalEmpresa)
                    Case dcTipoObjeto.ModuloHojasGastos
                        TipoCodigoDocumento = LicenseManager.HasPermission("Documentacion>Alta>EmpresaImporte>Codigo", mVariableGlobalEmpresa)
                End Select

                ' The control is cleared first so that the previous selection's documents are not
                ' mixed in.
                ocxDocumentacion1.BorrarTodo()

                ' The owner key depends on the row kind: the client key, the start line's
                ' IndiceLineaFlujoTrabajo, or its start index. Other kinds add nothing, but
                ' CargarDocumento still runs.
                Select Case idModeloDocumento

                    Case dcTipoObjeto.Cliente

                        ocxDocumentacion1.AgregarDocumentos(dcTipoObjeto.Documento, mVariableGlobalCliente, IdCarpeta, 0, 0, TipoCodigoDocumento)

                    Case dcTipoObjeto.Trayecto

                        ocxDocumentacion1.AgregarDocumentos(dcTipoObjeto.Documento, lDatosDocumentoPrincipal.IndiceLineaFlujoTrabajo, IdCarpeta, 0, 0, TipoCodigoDocumento)

                    Case dcTipoObjeto.Mision

                        ocxDocumentacion1.AgregarDocumentos(dcTipoObjeto.Documento, lDatosDocumentoPrincipal.IndiceProcesoLineaFlujoTrabajoInicioDocumentoModelo, IdCarpeta, 0, 0, TipoCodigoDocumento)

                End Select

                ocxDocumentacion1.CargarDocumento(False)

                lDatosDocumentoPrincipal.Dispose()

        End Select

    End Sub

    ''' <summary>
    ''' This acts on the selected row, not on the cell that was double-clicked.
    ''' </summary>
    Private Sub dgwSEccion_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgw_Datos.CellDoubleClick
        Call pEliminarMovimiento(2)
    End Sub

End Class
