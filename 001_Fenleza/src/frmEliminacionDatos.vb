' Lists metadata entries for each object returned by a fixed query, and lets the user open a
' correction form for an entry, delete one entry, or delete every listed entry. Cargar runs the
' setup in order: window language options, toolbar and grid columns, grid fill, the loaded flag,
' then showing the window. ActualizarDatos stores each entry's keys in cell and row Tags: object
' type on the type cell, object key on the name cell, and entry key on the row. The click, edit
' and delete-all handlers read those Tags back. Closing the visible window hides it rather than
' disposing it, so later Cargar calls reuse the same instance.
Imports DrataLor.Estructuras

Public Class frmEliminacionDatos
    ''' <summary>
    ''' Set only at the end of Cargar, so the toolbar and column setup runs on the first load alone,
    ''' while every later Cargar only refills the grid.
    ''' </summary>
    Private blnCargado As Boolean = False
    Sub New()
        ' Styles are set before InitializeComponent so the form paints double-buffered from its
        ' first paint.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
        ControlStyles.UserPaint Or _
        ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Can be called again on the hidden instance; the second and later calls skip control setup
    ''' and only reload the data and show the window.
    ''' </summary>
    Sub Cargar()
        'Se cargan los campos a mostrar
        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, True, True, Nothing, False, Nothing)
        CargarBotonesHerramientas()
        ActualizarDatos()
        blnCargado = True
        AppGlobals.MostrarVentana(Me, dcTipoObjeto.EliminacionDatos)
    End Sub
    ''' <summary>
    ''' Columns are added only while blnCargado is False. The buttons are added only to an empty
    ''' toolbar, so a repeat call cannot duplicate them.
    ''' </summary>
    Private Sub CargarBotonesHerramientas()
        If blnCargado Then Exit Sub


        If Me.tlsPrincipal.Items.Count = 0 Then
            ' Each button's name ("actualizarinformacion", "eliminar") is what itemClick switches
            ' on, so renaming one here needs the matching Case changed.
            AppGlobals.AddToolStripSeparator(tlsPrincipal, StringTable.GetString(-943682002), String.Empty)
            'Actualizar Información
            AppGlobals.AddToolStripButton(Nombre, tlsPrincipal, "actualizarinformacion", 1, "actualizarinformacion", String.Empty, 0, AddressOf itemClick, String.Empty, 1)
            AppGlobals.AddToolStripSeparator(tlsPrincipal, StringTable.GetString(-943671815), String.Empty)
            'Eliminar
            AppGlobals.AddToolStripButton(Nombre, tlsPrincipal, "eliminar", 2, "columnaNumeroMetadatos", String.Empty, 0, AddressOf itemClick, String.Empty, 1)
        End If
        ' Column names added here are the keys that ActualizarDatos, the cell click handler and
        ' the delete routines use to find cells, so they must stay in step.
        AppGlobals.AddGridColumn(Nombre, dgvListadoDatos, "columnaitemtipo", 1, 150, System.Windows.Forms.DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.TextBox, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, dgvListadoDatos, "columnaitemcodigo", 2, 100, System.Windows.Forms.DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.TextBox, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, dgvListadoDatos, "codigovinculado", 8, 100, System.Windows.Forms.DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.TextBox, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, dgvListadoDatos, "columnaitemnombre", 3, 300, System.Windows.Forms.DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.TextBox, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, dgvListadoDatos, "columnaitemnombrevinculado", 6, 250, System.Windows.Forms.DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.TextBox, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, dgvListadoDatos, "columnaitemcreacion", 7, 150, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.DateTime, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, dgvListadoDatos, "columnafilas", 0, 80, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.Numero, 0, String.Empty)
        AppGlobals.AddGridColumn(Nombre, dgvListadoDatos, "columnaNumeroMetadatos", 0, 80, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter, DrataLor.Estructuras.tvTipoCampo.Numero, 0, String.Empty)
        dgvListadoDatos.Columns("columnaclaveitem").Visible = True


        'el ocx Buscador
        Buscador.Cargar(True)
    End Sub
    ''' <summary>
    ''' Toolbar clicks arrive here; the sender's Name picks the action, and any other name falls
    ''' through without effect.
    ''' </summary>
    Private Sub itemClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim itemSeleccionado As ToolStripItem = CType(sender, ToolStripItem)
        Select Case itemSeleccionado.Name
            Case "actualizarinformacion" : EditarDato()
            Case "eliminar" : EliminarTodos()
        End Select
    End Sub
    Sub BorrarTodo()

    End Sub
    ''' <summary>
    ''' Fixed screen key passed to every language, toolbar and grid helper, so the stored texts and
    ''' window options for this form are looked up under it.
    ''' </summary>
    ReadOnly Property Nombre As String
        Get
            Nombre = "correcciondeerrores"
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds the grid from scratch: one outer row per object from the first query, then one grid
    ''' row per matching criteria record for that object.
    ''' </summary>
    Private Sub ActualizarDatos()
        Dim strMensaje As String, strTitulo As String
        Dim drFila As DataRow, strCamposCriterio As String
        ' Clearing the row count first means a refresh never keeps rows from an earlier load.
        Me.dgvListadoDatos.RowCount = 0

        ' Both texts are fetched once, outside the loops, and written into every row further down.
        strMensaje = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgvListadoDatos", 4, "")
        strTitulo = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "dgvListadoDatos", 5, "")
        Dim objTipoObjeto As dcTipoObjeto
        Using rs As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943672178), True)
            For Each drFila In rs.Rows
                ' The filter list starts with a fixed entry and gains codes only for the
                ' permissions the license grants on this object's key. For example, with only
                ' dcCODIGO granted, the list becomes "columnasistemas", the separator, 2, then the
                ' closing quote added below.
                strCamposCriterio = "columnasistemas"
                If LicenseManager.HasPermission("dcCODIGO", CLng(drFila("dcCLAVE_OBJETO"))) Then
                    strCamposCriterio += StringTable.GetString(-943717017) & 2
                End If
                If LicenseManager.HasPermission("dcCIUDAD", CLng(drFila("dcCLAVE_OBJETO"))) Then
                    strCamposCriterio += StringTable.GetString(-943717017) & 3
                End If
                If LicenseManager.HasPermission("dcFECHA", CLng(drFila("dcCLAVE_OBJETO"))) Then
                    strCamposCriterio += StringTable.GetString(-943717017) & 60
                End If
                ' One permission adds five codes at once: 5, 37, 7, 116 and 6.
                If LicenseManager.HasPermission("dcCLAVE_OBJ_80", CLng(drFila("dcCLAVE_OBJETO"))) Then
                    strCamposCriterio += StringTable.GetString(-943717017) & 5
                    strCamposCriterio += StringTable.GetString(-943717017) & 37
                    strCamposCriterio += StringTable.GetString(-943717017) & 7
                    strCamposCriterio += StringTable.GetString(-943717017) & 116
                    strCamposCriterio += StringTable.GetString(-943717017) & 6
                End If
                strCamposCriterio += """"
                ' The key is passed through CLng before it is joined into the SQL, so only a
                ' number goes into that part of the query text.
                Using rsCriterios As DataTable = AppGlobals.Connection.Consultar("select dcCLAVE_OBJETO,dcTIPO_OBJETO,dcTITULO,ccd_OBJETO,dcVALOR from ClaveMetadatos(nolock),col_criterios(nolock) " & _
                                                  "where ccd_objeto=dccLAVE_OBJETO and ccd_tipoobjeto=dcTIPO_OBJETO and " & _
                                                  "dccLAVE_OBJ=" & CLng(drFila("dcCLAVE_OBJETO")) & " and col_criterios.dccodigo in (" & strCamposCriterio & StringTable.GetString(-943671626), True)
                    For Each odr As DataRow In rsCriterios.Rows
                        ' Growing RowCount by one appends an empty row, which the With block then
                        ' fills through the last index.
                        Me.dgvListadoDatos.RowCount += 1
                        With Me.dgvListadoDatos.Rows(Me.dgvListadoDatos.RowCount - 1)
                            objTipoObjeto = CType(odr("dcTIPO_OBJETO"), dcTipoObjeto)
                            With .Cells

                                .Item("columnaitemtipo").Value = _
                                        LicenseManager.DecodeCipherText(CStr(drFila("dcCLAVE_OBJETO")))
                                ' EditarDato reads this tag back as the key it passes to the
                                ' correction form.
                                .Item("columnaclaveitem").Tag = _
                                        CLng(drFila("dcCLAVE_OBJETO"))
                                .Item("columnaitemtipo").Value = _
                                        AppGlobals.Variables.MostrarTipoObjeto(objTipoObjeto)
                                ' Cell-click, edit and delete-all handlers read this Tag as the
                                ' object type; the Temas case below can replace it with the linked
                                ' type.
                                .Item("columnaitemtipo").Tag = _
                                        CLng(objTipoObjeto)
                                .Item("columnaitemcreacion").Value = _
                                        LicenseManager.DecodeCipherText(CStr(odr("dcVALOR")))
                                ' The linked-name and name cells are filled only for these types,
                                ' and only when the needed columns are not null. Other types leave
                                ' those two cells empty.
                                Select Case objTipoObjeto

                                    Case dcTipoObjeto.Ciudades, dcTipoObjeto.EstructuraGeografica
                                        If Not odr.IsNull("dcTITULO") Then
                                            .Item("columnaitemnombrevinculado").Value = _
                                                    CStr(odr("dcTITULO"))
                                            .Item("columnaitemnombre").Value = _
                                                    LicenseManager.DecodeCipherText(CStr(odr("dcVALOR")))
                                        End If
                                    Case dcTipoObjeto.Temas
                                        ' For Temas, the linked type replaces the row's type Tag,
                                        ' so edits and deletes on this row act on the linked type
                                        ' rather than Temas.
                                        If Not odr.IsNull(StringTable.GetString(-943673052)) Then
                                            Dim objTipoObjV As DrataLor.Estructuras.dcTipoObjeto
                                            objTipoObjV = CType(odr(StringTable.GetString(-943673052)), DrataLor.Estructuras.dcTipoObjeto)
                                            If Not odr.IsNull(StringTable.GetString(-943673015)) Then
                                                .Item("columnaitemnombrevinculado").Value = _
                                                    CStr(odr(StringTable.GetString(-943673015)))
                                                .Item("columnaitemtipo").Value = _
                                                        AppGlobals.Variables.MostrarTipoObjeto(objTipoObjV)
                                                .Item("columnaitemtipo").Tag = _
                                                       CLng(objTipoObjV)
                                                .Item("columnaitemnombre").Value = _
                                                       CStr(odr(StringTable.GetString(-943672996)))
                                            End If
                                        End If
                                    Case dcTipoObjeto.FichasClinicas
                                        If Not odr.IsNull("dcCLAVE_OBJ_80") Then
                                            .Item("columnaitemnombrevinculado").Value = _
                                                odr("dcCLAVE_OBJ_80")
                                            .Item("columnaitemnombre").Value = _
                                                odr(StringTable.GetString(-943704707))
                                        End If

                                End Select
                                ' This Tag is the object key the handlers pass on; a row whose Tag
                                ' stays 0 is skipped by the click and edit handlers.
                                .Item("columnaitemnombre").Tag = CLng(odr("dccLAVE_OBJETO"))
                                ' The code and type cells end up showing the two texts fetched
                                ' before the loop; the values written into them earlier in this
                                ' block are replaced.
                                .Item("columnaitemcodigo").Value = strMensaje
                                .Item("columnaitemtipo").Value = strTitulo
                                ' Clicking this column deletes the entry through EliminarDato.
                                .Item("columnafilas").Value = odr("dcCLAVE_OBJETO")
                            End With
                            ' The row Tag holds the entry key used when the user stamp statement
                            ' runs at the end of each delete.
                            .Tag = CLng(odr("dcCLAVE_OBJETO"))
                        End With
                    Next
                End Using
            Next
        End Using
    End Sub
    Private Sub frmCorrecciondeErrores_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
    Handles MyBase.FormClosing
        ' Only a visible form is intercepted. Its options are saved, it is hidden and the close is
        ' cancelled, so the instance survives for the next Cargar. A form that is already hidden
        ' closes normally.
        If Me.Visible Then
            AppGlobals.Languages.GuardarOpcionesVentana(Me, 1)
            Me.Hide()
            e.Cancel = True
            ' The main window is brought back only if it is not minimized, which avoids restoring
            ' a window the user minimized.
            If AppGlobals.MainForm.WindowState <> FormWindowState.Minimized Then
                AppGlobals.MainForm.Show()
                AppGlobals.MainForm.Activate()
            End If
        End If
    End Sub
    Private Sub dgvListadoDatos_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
    Handles dgvListadoDatos.CellClick
        ' A header click has RowIndex -1 and carries no Tags, so it is ignored.
        If e.RowIndex < 0 Then Return
        With dgvListadoDatos
            Dim objTipoObjeto As dcTipoObjeto
            Dim lngClaveValor As Long, lngClaveValorMeta As Long
            objTipoObjeto = CType(.Rows(e.RowIndex).Cells("columnaitemtipo").Tag, dcTipoObjeto)
            ' CType of a Tag that was never set gives 0 for a Long, so such a row fails the check
            ' below and nothing is run.
            lngClaveValor = CType(.Rows(e.RowIndex).Cells("columnaitemnombre").Tag, Long)
            lngClaveValorMeta = CType(.Rows(e.RowIndex).Tag, Long)
            If objTipoObjeto = dcTipoObjeto.Ninguno Or lngClaveValor = 0 Then Exit Sub
            Select Case .Columns(e.ColumnIndex).Name
                ' Asks first, with No as the default button. On Yes, EliminarRelacion runs between
                ' two fixed statements, and the main session is reloaded afterwards.
                Case "columnaNumeroMetadatos"
                    AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Se eliminará el metadato", 1, ""), _
                        MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, StringTable.GetString(-943712925))
                    If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then Exit Sub
                    ' EliminarRelacion runs no bracketing statements of its own, so every caller
                    ' must run this one before it and the closing one after it, as EliminarTodos
                    ' does too.
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
                    EliminarRelacion(objTipoObjeto, lngClaveValor, e.RowIndex, lngClaveValorMeta)
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
                    AppGlobals.LoadMainSession()
                ' This path shows no prompt; EliminarDato runs its own bracketing statements and
                ' reloads the session itself.
                Case "columnafilas"
                    EliminarDato(objTipoObjeto, lngClaveValor, e.RowIndex, lngClaveValorMeta)
            End Select
        End With
    End Sub
    ''' <summary>
    ''' Clears the internal code and stamps dcCalculadoTitulo with the server time on the object, by
    ''' type. Types not listed get only the user stamp. The grid row is removed only after all
    ''' statements have run.
    ''' </summary>
    Private Sub EliminarDato(ByVal objTipoObjeto As dcTipoObjeto, _
    ByVal lngCodigo As Long, ByVal intFila As Integer, ByVal lnClaveValorMeta As Long)
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
        Select Case objTipoObjeto
            Case dcTipoObjeto.Ciudades, dcTipoObjeto.EstructuraGeografica
                AppGlobals.Connection.Ejecutar("update objetos set dcCodigoInterno=null where ccd_Objeto = " & CStr(lngCodigo) & StringTable.GetString(-943703518), False)
                AppGlobals.Connection.Ejecutar("update objetos set dcCalculadoTitulo=getdate() where ccd_Objeto = " & CStr(lngCodigo), False)
            Case dcTipoObjeto.FichasClinicas
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943672846) & CStr(lngCodigo) & StringTable.GetString(-943703518), False)
            Case dcTipoObjeto.Temas, dcTipoObjeto.Personas, dcTipoObjeto.Instituciones, dcTipoObjeto.InstitucionesDocumentales
                AppGlobals.Connection.Ejecutar("update objetos set dcCodigoInterno=null where ccd_Objeto = " & CStr(lngCodigo) & StringTable.GetString(-943703518), False)
                AppGlobals.Connection.Ejecutar("update objetos set dcCalculadoTitulo=getdate() where ccd_Objeto = " & CStr(lngCodigo), False)
            ' Images also stamp every object linked to this one through relacion rows whose
            ' ccd_tipoobjeto is 116.
            Case dcTipoObjeto.imagenes
                AppGlobals.Connection.Ejecutar("update objetos set dcCodigoInterno=null where ccd_Objeto = " & CStr(lngCodigo) & StringTable.GetString(-943703518), False)
                AppGlobals.Connection.Ejecutar("update objetos set dcCalculadoTitulo=getdate() where ccd_Objeto = " & CStr(lngCodigo), False)
                AppGlobals.Connection.Ejecutar("update objetos set dcCalculadoTitulo=getdate() where ccd_Objeto" & _
                    " in(select dcclave_1 from relacion(nolock) " & _
                    "where ccd_objeto=" & CStr(lngCodigo) & " and ccd_tipoobjeto=" & 116 & ")", False)
        End Select
        ' Records the current user's ID against the entry key taken from the row Tag, whatever the
        ' object type was.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943673143) & CStr(LicenseManager.CurrentUser.ID) & " where dccLAVE_OBJETO=" & CStr(lnClaveValorMeta) & StringTable.GetString(-943703518), False)
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
        ' Removing by index relies on the row still sitting at intFila; no rows are added or
        ' removed between the click and this call.
        Me.dgvListadoDatos.Rows.Remove(Me.dgvListadoDatos.Rows(intFila))
        AppGlobals.LoadMainSession()
    End Sub
    ''' <summary>
    ''' Removes or unlinks the key record behind an entry and then removes its grid row. It neither
    ''' opens nor closes the surrounding statement pair nor reloads the session; the callers do
    ''' both.
    ''' </summary>
    Private Sub EliminarRelacion(ByVal objTipoObjeto As dcTipoObjeto, _
        ByVal lngCodigo As Long, ByVal intFila As Integer, ByVal lnClaveValorMeta As Long)
        Dim myRow As DataRow

        Select Case objTipoObjeto
            Case dcTipoObjeto.Ciudades, dcTipoObjeto.EstructuraGeografica
                AppGlobals.Connection.Ejecutar("delete from Claves_Val where dccLAVE_OBJETO=" & CStr(lngCodigo) & StringTable.GetString(-943703518), False)
                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943672499) & CStr(lngCodigo), False)
            Case dcTipoObjeto.FichasClinicas
                ' Only the first returned row is read. An empty result makes Rows(0) throw before
                ' any change is made.
                Using rstLocal As DataTable = AppGlobals.Connection.Consultar("select * from claves_val(nolock) where dccLAVE_OBJETO in (" & _
                    CStr(lngCodigo) & StringTable.GetString(-943672425) & CStr(lngCodigo) & StringTable.GetString(-943672344) & _
                    CStr(lngCodigo) & StringTable.GetString(-943672785), True)
                    myRow = rstLocal.Rows(0)
                    ' If any of the three link columns still points at something, only the second
                    ' link is cleared and the record is kept. For example, OBJ1=0 and OBJ2=15
                    ' takes the update path, while all three at 0 deletes the record.
                    If CLng(myRow("dccLAVE_OBJ1")) > 0 Or _
                    CLng(myRow("dccLAVE_OBJ2")) > 0 Or CLng(myRow(StringTable.GetString(-943672736))) > 0 Then
                        AppGlobals.Connection.Ejecutar("update claves_val set ccd_objeto2=null,ccd_tipoobjeto2=null where dccLAVE_OBJETO=" & CStr(lngCodigo) & StringTable.GetString(-943703518), False)
                    Else
                        AppGlobals.Connection.Ejecutar("delete from Claves_Val where dccLAVE_OBJETO=" & CStr(lngCodigo) & StringTable.GetString(-943703518), False)
                    End If
                    myRow = Nothing
                End Using
            Case dcTipoObjeto.Temas, dcTipoObjeto.Personas, dcTipoObjeto.Instituciones, dcTipoObjeto.InstitucionesDocumentales
                Using rstLocal As DataTable = AppGlobals.Connection.Consultar("select * from claves_val(nolock) where dccLAVE_OBJETO in (" & _
                    CStr(lngCodigo) & StringTable.GetString(-943670006) & CStr(lngCodigo) & StringTable.GetString(-943669937), True)
                    myRow = rstLocal.Rows(0)

                    ' Same decision as for clinical records, but only two link columns are
                    ' checked.
                    If CLng(myRow("dccLAVE_OBJ1")) > 0 Or _
                   CLng(myRow("dccLAVE_OBJ2")) > 0 Then
                        AppGlobals.Connection.Ejecutar("update claves_val set ccd_objeto2=null,ccd_tipoobjeto2=null where dccLAVE_OBJETO=" & CStr(lngCodigo) & StringTable.GetString(-943703518), False)
                    Else
                        ' Deleting the record also runs the statements that follow, including one
                        ' per related row returned by the lookup, before the last statement in
                        ' this branch.
                        AppGlobals.Connection.Ejecutar("delete from Claves_Val where dccLAVE_OBJETO=" & CStr(lngCodigo) & StringTable.GetString(-943703518), False)
                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943669821) & CStr(lngCodigo) & StringTable.GetString(-943669785) & _
                            CInt(objTipoObjeto) & StringTable.GetString(-943670263) & CByte(1), False)
                        Using rstRelacion As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943670245) & CStr(lngCodigo) & _
                            StringTable.GetString(-943673177) & CInt(objTipoObjeto) & StringTable.GetString(-943670190), True)
                            For Each drRelacion As DataRow In rstRelacion.Rows
                                AppGlobals.Connection.Ejecutar(StringTable.GetString(-943670157) & CLng(drRelacion("dcCLAVE_OBJETO")), False)
                            Next
                        End Using
                        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943670121) & CStr(lngCodigo) & _
                            StringTable.GetString(-943673177) & CInt(objTipoObjeto) & StringTable.GetString(-943670190), False)
                    End If
                    ' Runs whether the record was kept or deleted.
                    AppGlobals.Connection.Ejecutar(StringTable.GetString(-943670073) & CStr(lngCodigo) & StringTable.GetString(-943703518), False)
                    myRow = Nothing
                End Using
            ' Images are always deleted outright, with no link check.
            Case dcTipoObjeto.imagenes
                AppGlobals.Connection.Ejecutar("delete from Claves_Val where dccLAVE_OBJETO=" & CStr(lngCodigo) & StringTable.GetString(-943703518), False)

        End Select
        ' The user stamp is applied for every type, including types with no Case above.
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943669467) & CStr(LicenseManager.CurrentUser.ID) & " where dccLAVE_OBJETO=" & CStr(lnClaveValorMeta) & StringTable.GetString(-943703518), False)
        ' The row is removed by its index, and EliminarTodos relies on this to shrink the grid on
        ' each pass.
        Me.dgvListadoDatos.Rows.Remove(Me.dgvListadoDatos.Rows(intFila))
    End Sub
    ''' <summary>
    ''' Deletes every listed entry inside a single pair of bracketing statements, then reloads the
    ''' session once.
    ''' </summary>
    Private Sub EliminarTodos()
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Se eliminará el metadato", 2, ""), _
            MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, StringTable.GetString(-943712925))
        If AppGlobals.LastMsgBoxResult = vbNo Then Exit Sub
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943703920), False)
        ' Always working on the last row keeps the index valid while rows are removed, and each
        ' pass removes exactly one row, so the loop ends when the grid is empty.
        Do While Me.dgvListadoDatos.Rows.Count > 0
            With Me.dgvListadoDatos.Rows(Me.dgvListadoDatos.Rows.Count - 1)
                Dim objTipoObjeto As dcTipoObjeto, lngClaveValor As Long
                Dim lngClaveValorMeta As Long
                objTipoObjeto = CType(.Cells("columnaitemtipo").Tag, dcTipoObjeto)
                lngClaveValor = CType(.Cells("columnaitemnombre").Tag, Long)
                lngClaveValorMeta = CType(.Tag, Long)

                ' Rows without a positive type and key are removed from the grid only, and no
                ' statement runs for them.
                If objTipoObjeto > 0 And lngClaveValor > 0 Then
                    EliminarRelacion(objTipoObjeto, lngClaveValor, .Index, lngClaveValorMeta)
                Else
                    Me.dgvListadoDatos.Rows.RemoveAt(.Index)
                End If
            End With
        Loop
        AppGlobals.Connection.Ejecutar(StringTable.GetString(-943708796), False)
        AppGlobals.LoadMainSession()
    End Sub
    ''' <summary>
    ''' Opens the correction form for the selected row. The form chosen depends on the type in the
    ''' row's type Tag, and it receives the entry key from the columnaclaveitem Tag and the object
    ''' key.
    ''' </summary>
    Private Sub EditarDato()
        Dim lngCodigo As Long
        lngCodigo = AppGlobals.Functions.ItemID(Me.dgvListadoDatos)
        ' Both a non-zero item ID and a selected row are needed; either missing cancels quietly.
        If lngCodigo = 0 Then Exit Sub
        If Me.dgvListadoDatos.SelectedRows.Count = 0 Then Exit Sub
        Dim objTipoObjeto As dcTipoObjeto, lngClave As Long
        Dim dgvrActual As DataGridViewRow
        dgvrActual = Me.dgvListadoDatos.SelectedRows(0)
        objTipoObjeto = CType(dgvrActual.Cells("columnaitemtipo").Tag, dcTipoObjeto)
        lngClave = CType(dgvrActual.Cells("columnaitemnombre").Tag, Long)
        If objTipoObjeto = dcTipoObjeto.Ninguno Or lngClave = 0 Then Exit Sub
        Dim lngMeta As Long
        lngMeta = CType(dgvrActual.Cells("columnaclaveitem").Tag, Long)
        Select Case objTipoObjeto
            Case dcTipoObjeto.Ciudades, dcTipoObjeto.EstructuraGeografica
                AppGlobals.OpenFormByName("idCorreccionErroresciudad", lngMeta, lngClave, objTipoObjeto, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.Temas
                AppGlobals.OpenFormByName("idCorreccionErrorestema", lngMeta, lngClave, objTipoObjeto, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.Personas
                AppGlobals.OpenFormByName("idCorreccionErrorestema", lngMeta, lngClave, objTipoObjeto, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.Instituciones
                AppGlobals.OpenFormByName("idCorreccionErrorestema", lngMeta, lngClave, objTipoObjeto, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.InstitucionesDocumentales
                AppGlobals.OpenFormByName("idCorreccionErrorestema", lngMeta, lngClave, objTipoObjeto, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.imagenes
                AppGlobals.OpenFormByName("idCorreccionErrores", lngMeta, lngClave, objTipoObjeto, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            ' Clinical records first read dcLAVEOBJ_RES from their key record and pass it where
            ' the other types pass the object type. A missing record makes Rows(0) throw.
            Case dcTipoObjeto.FichasClinicas
                Dim lngCodigoT As Long
                Using rstLocal As DataTable = AppGlobals.Connection.Consultar("select * from claves_val(nolock) where dccLAVE_OBJETO=" & lngClave, True)
                    lngCodigoT = CLng(rstLocal.Rows(0)("dcLAVEOBJ_RES"))
                End Using
                AppGlobals.OpenFormByName("idCorreccionErrorestema", lngMeta, lngClave, lngCodigoT, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select
    End Sub
    ''' <summary>
    ''' Handles the search control's request by handing back, through ByRef, the grid and toolbar it
    ''' should work on.
    ''' </summary>
    Private Sub Buscar(ByRef Mallas As DataGridView, ByRef Accion_toolsrc As ToolStrip) Handles Buscador.Buscar
        Dim sel_mod As Integer = -1
        Mallas = Me.dgvListadoDatos
        Accion_toolsrc = Me.tlsPrincipal

    End Sub
End Class
