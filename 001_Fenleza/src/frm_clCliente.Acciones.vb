' Saves the data of a customer or supplier form for the toolbar button that is confirmed in
' modifying state, and writes a different group of tables for each handled button number. Button 1
' stores the main xclCliente row first, because Indice is read back from it before the contacts,
' references, tax rows and a second contact table are written under that key. Buttons 4, 5 and 9
' save the action records, three capture grids, and the contact editors together with a rebuilt
' search text. Most blocks follow the same pattern: query the rows for Indice, match each grid
' line by ID, update or add a row, save, then pass the grid and the table to ProcesarEliminados
' and dispose the table in Finally. The blocks share the state Indice, Empresa, _objectType and
' Nuevo.
Imports DrataLor.Estructuras
Imports DrataLor.ClsConexion
Imports System.Text.RegularExpressions

Partial Public Class frm_clCliente
    Inherits frmDatos

#Region "Botones"

    ''' <summary>
    ''' Guarda el objeto
    ''' </summary>
    Private Function HandleAction(ByVal Boton As Long) As Boolean
        Dim Usuario As String
        ' varDato is reused as the current row for every table and is set to Nothing after each
        ' save, so a row from one table is not written again in the next block.
        Dim varDato As DataRow
        ' Nothing is saved unless the fichas report this button as modifying; in that case the
        ' function falls straight through to Return True.
        If ObtenerFichas().BotonModificando(Boton) Then
            '*** Valida que no este duplicado el numero
            Select Case Boton
                ' Button 1 saves the main record; it must run before the child tables because they
                ' are all keyed by the Indice read back after this row is saved.
                Case 1
                    Usuario = String.Empty
                    '*** Se desea Modificar
                    GetReferenceTextBox().Text = GetReferenceTextBox().Text.Trim
                    Usuario = GetReferenceTextBox().Text.ToUpper

                    ' A non-empty code is checked for duplicates; an empty code skips that check,
                    ' and only a new supplier then gets a code from CodigoEntidad.
                    If Usuario.Length > 0 Then
                        Dim mensaje As Integer
                        Dim referencia As String = "crmleccliente"
                        Dim error_ As String = String.Empty
                        Dim duplicado As Boolean = False


                        ' The two queries differ only in the suffix returned by StringDecoder;
                        ' single quotes are doubled, so O'NEIL is sent as 'O''NEIL'. For any other
                        ' _objectType, duplicado stays False and the save goes ahead.
                        Select Case _objectType
                            Case dcTipoObjeto.Cliente
                                duplicado = AppGlobals.Connection.Duplicado("SELECT cleCVE FROM xclCliente WHERE cleCVE ='" & Usuario.Replace("'", "''") & "' AND cleEMP=" & Empresa.ToString & StringDecoder.GetString(-943628131), Indice)
                            Case dcTipoObjeto.Proveedor
                                duplicado = AppGlobals.Connection.Duplicado("SELECT cleCVE FROM xclCliente WHERE cleCVE ='" & Usuario.Replace("'", "''") & "' AND cleEMP=" & Empresa.ToString & StringDecoder.GetString(-943628097), Indice)
                        End Select
                        ' Nothing has been written yet at this point, so returning False after
                        ' message 3 for reference crmleccliente leaves the database unchanged and
                        ' returns focus to the code box.
                        If duplicado Then
                            '*** Esta duplicada no se guarda
                            ObtenerFichas().BotonSeleccionado(False) = "1"
                            mensaje = 3
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Name, referencia, mensaje, error_), MsgBoxStyle.Information, "Codigo")
                            AppGlobals.Functions.DarFoco(GetReferenceTextBox(), False)
                            Return False
                        End If
                    Else
                        ' A new customer with an empty code is saved with an empty Usuario. For a
                        ' new supplier, Usuario is passed to CodigoEntidad and is then copied to
                        ' the text box, so the box shows whatever value Usuario holds afterwards.
                        If Nuevo And _objectType = dcTipoObjeto.Proveedor Then
                            Dim ok As Boolean = False
                            Dim error_ As String = String.Empty
                            Dim folio As Long = 0
                            Dim folioClave As dcTipoFolio
                            Dim nuevoFolio As Long = 0
                            AppGlobals.Connection.CodigoEntidad(_objectType, Empresa, ok, Usuario, error_, folio, folioClave, nuevoFolio)
                            GetReferenceTextBox().Text = Usuario
                        End If
                    End If

                    '*** Obtiene la descripcion
                    Dim tbl As DataTable
                    ' For a new record, a fresh row is added and filled with defaults; otherwise
                    ' the code uses row 0 of the cleID query, and Rows.Item(0) raises an exception
                    ' if no row matches Indice.
                    tbl = AppGlobals.Connection.Consultar("SELECT * FROM xclCliente WHERE cleID=" & Indice.ToString, "crmleccliente", True, True)
                    Try
                        If Nuevo Then
                            varDato = tbl.NewRow
                            tbl.Rows.Add(varDato)
                            AppGlobals.Connection.ValoresPredeterminados(tbl, varDato)
                        Else
                            varDato = tbl.Rows.Item(0)
                        End If

                        varDato.Item("cleSTS") = 1
                        ' cleNUM keeps only the digits and dots of the code before Val and CLng:
                        ' "CL-012.7A" becomes "012.7", then 12.7, and is stored as 13; "1.2.3"
                        ' gives 1.2 and is stored as 1; an empty code gives 0.
                        varDato.Item("cleNUM") = CLng(Val(System.Text.RegularExpressions.Regex.Replace(Usuario, "[^0-9.]", String.Empty)))
                        varDato.Item(StringDecoder.GetString(-943717850)) = Usuario

                        Dim index As Integer
                        ' The seven check items map to cleP1..cleP7 and cleS1..cleS7 through the
                        ' zero-based index - 1, so each option list must hold at least seven
                        ' items.
                        For index = 1 To 7
                            varDato.Item("cleP" & index.ToString) = CByte(IIf(GetPrimaryOptions().Items(index - 1).Checked, 1, 0))
                            varDato.Item("cleS" & index.ToString) = CByte(IIf(GetSecondaryOptions().Items(index - 1).Checked, 1, 0))
                        Next

                        '*** Tipo 
                        Select Case _objectType
                            Case dcTipoObjeto.Cliente
                                varDato.Item("cleTIPO") = 1
                                varDato.Item("cleIVA") = CByte(IIf(GetTaxCheckBox().Checked, 1, 0))
                            Case dcTipoObjeto.Proveedor
                                varDato.Item("cleTIPO") = CByte(IIf(GetTaxCheckBox().Checked, 1, 0))
                                varDato.Item("cleIVA") = 1
                        End Select

                        varDato.Item("cleEMP") = Empresa
                        varDato.Item("cleINVOLUCRADO") = RecordOwner

                        '*** Actualiza las tablas de captura
                        AppGlobals.Connection.GuardarCamposVentana(Me, Campos, tbl, "cleID", True)

                        '*** Guarda
                        AppGlobals.Connection.Guardar("crmleccliente", True)
                        '*** Coge el nuevo id
                        Indice = varDato.Item(StringDecoder.GetString(-943717056))
                        '*** Libera
                        varDato = Nothing

                        '*** Guarda el comentario
                        AppGlobals.Connection.GuardarObservaciones(dcTipoObjeto.ClienteComentario, Indice, GetNameTextBox().Text)
                        ' Both comment texts are saved for every record type, each under its own
                        ' comment object type and the Indice just read back.
                        AppGlobals.Connection.GuardarObservaciones(dcTipoObjeto.ProveedorComentario, Indice, GetPurchaseCommentTextBox().Text)
                    Finally
                        ' The table is disposed even when a save throws, but the exception still
                        ' leaves HandleAction, so the later blocks do not run.
                        If tbl IsNot Nothing Then tbl.Dispose()
                    End Try

                    Dim objContactos As DataTable
                    ' The contact rows are limited to this record, this object type and this
                    ' company, so a grid line matches only its own rows.
                    objContactos = AppGlobals.Connection.Consultar("SELECT * FROM xconContacto WHERE conOBJ=" & Indice.ToString & " AND conTPO=" & CStr(_objectType) & " AND conEMP=" & Empresa.ToString, "crmleccliente", True, True)
                    Try
                        For Each varObjeto As objCaptura.Captura.capLinea In GetCaptureControl2().Lineas
                            ' Lines are matched to rows by conid; a line whose ID is not found,
                            ' such as a newly typed one, gets a new row that carries the company.
                            Dim encontrados As DataRow() = objContactos.Select("conid=" & varObjeto.ID)
                            If encontrados.Length = 0 Then
                                varDato = objContactos.NewRow
                                objContactos.Rows.Add(varDato)
                                varDato.Item(StringDecoder.GetString(-943717296)) = Empresa
                            Else
                                varDato = encontrados(0)
                            End If
                            varDato.Item(StringDecoder.GetString(-943716875)) = varObjeto.Adicional(StringDecoder.GetString(-943706398))
                            varDato.Item("conTEL") = varObjeto.Adicional(StringDecoder.GetString(-943692747))
                            varDato.Item("conOBJ") = Indice
                            varDato.Item("conTPO") = _objectType
                            ' Each row is saved on its own with the flag False before its key is
                            ' read, so the grid line keeps the saved ID; the final save with True
                            ' and ProcesarEliminados run only after every line.
                            AppGlobals.Connection.Guardar("crmleccliente", False)
                            varObjeto.ID = varDato.Item(StringDecoder.GetString(-943717056))

                            '*** Libera 
                            varDato = Nothing

                        Next
                        '*** Guarda todo
                        AppGlobals.Connection.Guardar("crmleccliente", True)
                        '*** Localiza los posibles objetos eliminados
                        AppGlobals.Connection.ProcesarEliminados(GetCaptureControl2(), objContactos, "conID", StringDecoder.GetString(-943717056))
                    Finally
                        If objContactos IsNot Nothing Then objContactos.Dispose()
                    End Try


                    Dim objReferencias As DataTable
                    ' The reference rows are selected by Indice and the Referencia type. Each list
                    ' item's Tag holds the referenced ID, and the same Tag value is also looked up
                    ' in desID.
                    objReferencias = AppGlobals.Connection.Consultar("SELECT * FROM xdesDesglose WHERE desOBJ=" & Indice.ToString & StringDecoder.GetString(-943670263) & CStr(dcTipoObjeto.Referencia), "crmleccliente", True, True)
                    Try
                        For Each varObjeto As ListViewItem In GetClientList().Items
                            Dim encontrados As DataRow() = objReferencias.Select("desID=" & CStr(varObjeto.Tag))
                            ' A new reference row stores Indice, the Tag and the Referencia type;
                            ' an existing row only has its order column rewritten.
                            If encontrados.Length = 0 Then
                                varDato = objReferencias.NewRow
                                objReferencias.Rows.Add(varDato)
                                AppGlobals.Connection.ValoresPredeterminados(objReferencias, varDato)
                                varDato.Item(StringDecoder.GetString(-943717296)) = Indice
                                varDato.Item(StringDecoder.GetString(-943716875)) = varObjeto.Tag
                                varDato.Item(StringDecoder.GetString(-943716409)) = dcTipoObjeto.Referencia
                            Else
                                varDato = encontrados(0)
                            End If
                            ' The order is the item's position plus one, so the first item in the
                            ' list is stored as 1.
                            varDato.Item(StringDecoder.GetString(-943717850)) = varObjeto.Index + 1
                            varDato = Nothing
                        Next
                        AppGlobals.Connection.Guardar("crmleccliente", True)
                        '*** Localiza los posibles objetos eliminados
                        AppGlobals.Connection.ProcesarEliminados(GetClientList(), objReferencias, "desID", StringDecoder.GetString(-943716875))
                    Finally
                        If objReferencias IsNot Nothing Then objReferencias.Dispose()
                    End Try

                    ' The navigator is given the saved Indice after the main row, the contacts and
                    ' the references, but before the tax and second contact blocks.
                    GetRecordNavigator().SaveRecord(Indice)

                    Dim tblDesglose As DataTable
                    ' Only one tax row is kept per record, type and PuntoVenta; when none exists,
                    ' a row is created with impDEB1..impDEB5 and impCRE1..impCRE5 set to zero.
                    tblDesglose = AppGlobals.Connection.Consultar("SELECT * FROM ximpImpuesto WHERE impOBJ=" & Indice.ToString & " AND impTPO=" & CStr(_objectType) & StringDecoder.GetString(-943670263) & CStr(imImpuestos.PuntoVenta), "crmleccliente", True, True)
                    Try
                        If tblDesglose.Rows.Count = 0 Then
                            varDato = tblDesglose.NewRow
                            tblDesglose.Rows.Add(varDato)

                            For impuesto As Integer = 1 To 5
                                varDato.Item("impDEB" & Format(impuesto, "0")) = CObj(0)
                                varDato.Item("impCRE" & Format(impuesto, "0")) = CObj(0)
                            Next
                            varDato.Item(StringDecoder.GetString(-943717296)) = Indice
                            varDato.Item("impTPO") = _objectType
                            varDato.Item(StringDecoder.GetString(-943716409)) = imImpuestos.PuntoVenta
                        Else
                            varDato = tblDesglose.Rows.Item(0)
                        End If

                        ' Each concept line's ID picks the debit column it fills, so a line with
                        ' ID 3 writes impDEB3; IDs outside 1 to 5 name a column the loop never
                        ' creates.
                        For Each varObjeto As objCaptura.Captura.capLinea In GetConceptsCapture().Lineas
                            varDato.Item("impDEB" & Format(varObjeto.ID, "0")) = varObjeto.Valor(StringDecoder.GetString(-943628487))
                        Next
                        AppGlobals.Connection.Guardar("crmleccliente", True)
                        varDato = Nothing
                    Finally
                        If tblDesglose IsNot Nothing Then tblDesglose.Dispose()
                    End Try


                    ' The second tax row uses Pedido for customers and Factura for every other
                    ' type, including suppliers, and is filled from the capture source in the same
                    ' way.
                    tblDesglose = AppGlobals.Connection.Consultar("SELECT * FROM ximpImpuesto WHERE impOBJ=" & Indice.ToString & " AND impTPO=" & CStr(_objectType) & StringDecoder.GetString(-943670263) & CStr(CLng(IIf(_objectType = dcTipoObjeto.Cliente, imImpuestos.Pedido, imImpuestos.Factura))), "crmleccliente", True, True)
                    Try
                        varDato = Nothing
                        If tblDesglose.Rows.Count = 0 Then
                            varDato = tblDesglose.NewRow
                            tblDesglose.Rows.Add(varDato)

                            For impuesto As Integer = 1 To 5
                                varDato.Item("impDEB" & Format(impuesto, "0")) = CObj(0)
                                varDato.Item("impCRE" & Format(impuesto, "0")) = CObj(0)
                            Next
                            varDato.Item(StringDecoder.GetString(-943717296)) = Indice
                            varDato.Item("impTPO") = _objectType
                            varDato.Item(StringDecoder.GetString(-943716409)) = CLng(IIf(_objectType = dcTipoObjeto.Cliente, imImpuestos.Pedido, imImpuestos.Factura))
                        Else
                            varDato = tblDesglose.Rows.Item(0)
                        End If

                        For Each varObjeto As objCaptura.Captura.capLinea In GetCaptureSource().Lineas
                            varDato.Item("impDEB" & Format(varObjeto.ID, "0")) = varObjeto.Valor(StringDecoder.GetString(-943628487))
                        Next
                        AppGlobals.Connection.Guardar("crmleccliente", True)
                        varDato = Nothing
                    Finally
                        If tblDesglose IsNot Nothing Then tblDesglose.Dispose()
                    End Try

                    ' The second contact table is filled from GetCaptureControl with the same
                    ' match-by-conid pattern; new rows get defaults and Indice.
                    Dim tblContacto As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943627371) & CStr(Indice), "crmleccliente", True, True)
                    Try

                        For Each varObjeto As objCaptura.Captura.capLinea In GetCaptureControl().Lineas
                            Dim encontrados As DataRow() = tblContacto.Select("conid=" & varObjeto.ID)
                            Dim row As DataRow = Nothing
                            If encontrados.Length = 0 Then
                                row = tblContacto.NewRow
                                tblContacto.Rows.Add(row)
                                AppGlobals.Connection.ValoresPredeterminados(tblContacto, row)
                                row.Item(StringDecoder.GetString(-943717296)) = Indice
                            Else
                                row = encontrados(0)
                            End If

                            ' Spaces and hyphens are removed from this value before it is stored,
                            ' so "55 12-34" becomes "551234"; conTPO below loses only its hyphens.
                            row.Item(StringDecoder.GetString(-943716409)) = CStr(varObjeto.Valor(StringDecoder.GetString(-943693776))).Replace(" ", String.Empty).Replace("-", String.Empty)
                            row.Item(StringDecoder.GetString(-943717850)) = varObjeto.Valor(StringDecoder.GetString(-943620316))
                            row.Item("conTPO") = CStr(varObjeto.Valor(StringDecoder.GetString(-943692518))).Replace("-", String.Empty)
                            row.Item("conOBS") = varObjeto.Valor(StringDecoder.GetString(-943692747))

                            AppGlobals.Connection.Guardar("crmleccliente", False)
                            ' The saved key is copied back into the line so that the next save
                            ' updates this row instead of adding a duplicate.
                            varObjeto.ID = row.Item(StringDecoder.GetString(-943717056))
                            '*** Libera
                            row = Nothing
                        Next

                        AppGlobals.Connection.Guardar("crmleccliente", True)
                        '*** Borra los que se han suprimido
                        AppGlobals.Connection.ProcesarEliminados(GetCaptureControl(), tblContacto, "conId", StringDecoder.GetString(-943717056))
                    Finally
                        If tblContacto IsNot Nothing Then tblContacto.Dispose()
                    End Try

                ' Button 4: each control in the actions panel is cast to ActionButton, so any
                ' other control type there raises an exception. Each button saves itself under
                ' Indice before deleted rows are reconciled against the records grid and the grid
                ' is reloaded.
                Case 4
                    Dim tblAcciones As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943627263) & CStr(Indice) & StringDecoder.GetString(-943628031), True)
                    Try
                        For Each varBoton As ActionButton In GetActionsPanel().Controls
                            varBoton.SaveRecord(Indice)
                        Next
                        '*** Borra los que se han suprimido
                        AppGlobals.Connection.ProcesarEliminados(GetRecordsGrid(), tblAcciones, StringDecoder.GetString(-943627290), StringDecoder.GetString(-943717056))
                    Finally
                        If tblAcciones IsNot Nothing Then tblAcciones.Dispose()
                    End Try
                    LoadGrid()

                ' Button 5 saves three grids with the same pattern; they differ only in the query
                ' suffix and in the impTPO set on new rows: 1 for primary, 2 for alternate and 3
                ' for secondary.
                Case 5
                    Dim tblPrimario As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943627751) & CStr(Indice) & StringDecoder.GetString(-943627707), "crmleccliente", True, True)
                    Try
                        For Each varObjeto As objCaptura.Captura.capLinea In GetPrimaryCapture().Lineas
                            Dim encontrados As DataRow() = tblPrimario.Select("conid=" & varObjeto.ID)
                            If encontrados.Length = 0 Then
                                varDato = tblPrimario.NewRow
                                tblPrimario.Rows.Add(varDato)
                                varDato.Item(StringDecoder.GetString(-943717296)) = Indice
                                varDato.Item("impTPO") = 1
                            Else
                                varDato = encontrados(0)
                            End If
                            varDato.Item(StringDecoder.GetString(-943716409)) = varObjeto.Valor(StringDecoder.GetString(-943622109))
                            varDato.Item(StringDecoder.GetString(-943717850)) = varObjeto.Valor(StringDecoder.GetString(-943628487))
                            AppGlobals.Connection.Guardar("crmleccliente", False)
                            varObjeto.ID = varDato.Item(StringDecoder.GetString(-943717056))
                            varDato = Nothing
                        Next
                        AppGlobals.Connection.Guardar("crmleccliente", True)
                        '*** Borra los que se han suprimido
                        AppGlobals.Connection.ProcesarEliminados(GetPrimaryCapture(), tblPrimario, StringDecoder.GetString(-943627690), StringDecoder.GetString(-943717056))
                    Finally
                        If tblPrimario IsNot Nothing Then tblPrimario.Dispose()
                    End Try

                    Dim tblAlterno As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943627751) & CStr(Indice) & StringDecoder.GetString(-943627649), "crmleccliente", True, True)
                    Try
                        For Each varObjeto As objCaptura.Captura.capLinea In GetAlternateCapture().Lineas
                            Dim encontrados As DataRow() = tblAlterno.Select("conid=" & varObjeto.ID)
                            If encontrados.Length = 0 Then
                                varDato = tblAlterno.NewRow
                                tblAlterno.Rows.Add(varDato)
                                varDato.Item(StringDecoder.GetString(-943717296)) = Indice
                                varDato.Item("impTPO") = 2
                            Else
                                varDato = encontrados(0)
                            End If
                            varDato.Item(StringDecoder.GetString(-943716409)) = varObjeto.Valor(StringDecoder.GetString(-943622109))
                            varDato.Item(StringDecoder.GetString(-943717850)) = varObjeto.Valor(StringDecoder.GetString(-943628487))
                            AppGlobals.Connection.Guardar("crmleccliente", False)
                            varObjeto.ID = varDato.Item(StringDecoder.GetString(-943717056))
                            varDato = Nothing
                        Next
                        AppGlobals.Connection.Guardar("crmleccliente", True)
                        '*** Borra los que se han suprimido
                        AppGlobals.Connection.ProcesarEliminados(GetAlternateCapture(), tblAlterno, StringDecoder.GetString(-943627690), StringDecoder.GetString(-943717056))
                    Finally
                        If tblAlterno IsNot Nothing Then tblAlterno.Dispose()
                    End Try

                    Dim tblSecundario As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943627751) & CStr(Indice) & StringDecoder.GetString(-943627648), "crmleccliente", True, True)
                    Try
                        For Each varObjeto As objCaptura.Captura.capLinea In GetSecondaryCapture().Lineas
                            Dim encontrados As DataRow() = tblSecundario.Select("conid=" & varObjeto.ID)
                            If encontrados.Length = 0 Then
                                varDato = tblSecundario.NewRow
                                tblSecundario.Rows.Add(varDato)
                                varDato.Item(StringDecoder.GetString(-943717296)) = Indice
                                varDato.Item("impTPO") = 3
                            Else
                                varDato = encontrados(0)
                            End If
                            ' Unlike the primary and alternate grids, the secondary grid takes its
                            ' first value from Adicional instead of Valor.
                            varDato.Item(StringDecoder.GetString(-943716409)) = varObjeto.Adicional(StringDecoder.GetString(-943622084))
                            varDato.Item(StringDecoder.GetString(-943717850)) = varObjeto.Valor(StringDecoder.GetString(-943706536))
                            AppGlobals.Connection.Guardar("crmleccliente", False)
                            varObjeto.ID = varDato.Item(StringDecoder.GetString(-943717056))
                            '*** Libera
                            varDato = Nothing
                        Next
                        AppGlobals.Connection.Guardar("crmleccliente", True)
                        '*** Borra los que se han suprimido
                        AppGlobals.Connection.ProcesarEliminados(GetSecondaryCapture(), tblSecundario, StringDecoder.GetString(-943627690), StringDecoder.GetString(-943717056))
                    Finally
                        If tblSecundario IsNot Nothing Then tblSecundario.Dispose()
                    End Try

                ' Button 9 saves the contact editors and then rebuilds one lower-cased search
                ' text, which is stored in conOBS of the first row returned for this record and
                ' company.
                Case 9
                    Dim textoBusqueda As String = String.Empty
                    Dim tblBusqueda As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943627627) & CStr(Indice) & " AND conEMP=" & CStr(Empresa), StringDecoder.GetString(-943627561), True, True)
                    Try
                        ' Rows.Item(0) requires the search query to return a row; with none, an
                        ' exception is raised before any editor is saved.
                        Dim filaBusqueda As DataRow = tblBusqueda.Rows.Item(0)

                        Dim tblDetalle As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943627525) & CStr(Indice) & StringDecoder.GetString(-943670263) & CStr(_objectType) & StringDecoder.GetString(-943660867), True)
                        Try
                            ' Every control in this section is cast to ContactEditor, and each one
                            ' saves its own record under Indice.
                            For Each varEditor As ContactEditor In GetSection29().Controls
                                varEditor.SaveRecord(Indice)
                            Next
                            '*** Borra los que se han suprimido
                            AppGlobals.Connection.ProcesarEliminados(GetDetailGrid(), tblDetalle, StringDecoder.GetString(-943624922), StringDecoder.GetString(-943717056))
                        Finally
                            If tblDetalle IsNot Nothing Then tblDetalle.Dispose()
                        End Try

                        Dim tblDatos As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943624871) & CStr(Indice) & StringDecoder.GetString(-943670263) & CStr(_objectType) & StringDecoder.GetString(-943660867), True)
                        Try
                            For Each fila As DataRow In tblDatos.Rows
                                ' For each data row, the text gets a StringDecoder separator, the
                                ' company number, another separator and the decrypted conOBS, then
                                ' each non-empty field out of six, decrypted and prefixed by a
                                ' space.
                                textoBusqueda = textoBusqueda & StringDecoder.GetString(-943715399) & CStr(CLng(fila.Item("cleEMP"))) & StringDecoder.GetString(-943715399) & LicenseManager.DecodeCipherText(CStr(fila.Item("conOBS")))
                                For campo As Integer = 1 To 6
                                    If CStr(fila.Item(StringDecoder.GetString(-943698161) & CStr(campo))).Length > 0 Then
                                        textoBusqueda = textoBusqueda & " " & LicenseManager.DecodeCipherText(CStr(fila.Item(StringDecoder.GetString(-943698161) & CStr(campo))))
                                    End If
                                Next
                            Next
                        Finally
                            If tblDatos IsNot Nothing Then tblDatos.Dispose()
                        End Try

                        ' Accents and hyphens are removed, along with three more strings from
                        ' StringDecoder, and the text is trimmed and lower-cased before it is
                        ' saved under the reference used for the search query.
                        filaBusqueda.Item("conOBS") = AppGlobals.Functions.QuitarAcento(textoBusqueda).Replace("-", String.Empty).Replace(StringDecoder.GetString(-943689454), String.Empty).Replace(StringDecoder.GetString(-943624781), String.Empty).Replace(StringDecoder.GetString(-943679823), String.Empty).Trim.ToLower
                        '*** Guarda
                        AppGlobals.Connection.Guardar(StringDecoder.GetString(-943627561), True)
                    Finally
                        If tblBusqueda IsNot Nothing Then tblBusqueda.Dispose()
                    End Try
                    LoadGridByType()
            End Select
        End If
        ' True is also returned for button numbers with no Case and when the button is not
        ' modifying; only the duplicate-code path returns False.
        Return True
    End Function
#End Region

End Class
