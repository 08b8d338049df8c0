' Moves service-provider data between this form, encrypted files and a remote service.
' SaveDocument decrypts a settings blob from the first row of a query. It copies two of its
' values, the company name, the customer index and a contact string built from the contact list
' and per-contact queries into a new store, and writes that store's encrypted bytes to a chosen
' file before running an audit statement. OpenDocument decrypts a chosen file with a key hashed
' from a text box and shows one stored value. CallOperation wraps the remote call, and
' ApplyCaptureLines uses it twice to add, update or remove rows in two capture grids.
Imports System.IO
Imports DrataLor.Estructuras

Partial Public Class frmProveedorServicio
    Inherits frmDatos


#Region "Eventos"


    ''' <summary>
    ''' Exporta los datos del Proveedor de Servicio
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveDocument()

        Dim NombreArchivo As String

        ' The same four decoded arguments go to AbrirArchivo in OpenDocument, so the save and open
        ' dialogs are configured alike; an empty result means the dialog was cancelled.
        NombreArchivo = AppGlobals.Functions.GuardarArchivo(StringDecoder.Decode(-2072590361), StringDecoder.Decode(-2072590390), StringDecoder.Decode(-2072590804), StringDecoder.Decode(-2072590824))

        If NombreArchivo = String.Empty Then Exit Sub


        '---> Creamos el XML del estilo de la empresa
        Dim Xml As New SessionManager.EncryptedStore()
        ' The source store's key is derived from LicenseSeed, while the output store below is
        ' keyed from the name text box, so values are read from one and written to the other
        ' rather than copied as bytes.
        Xml.SetKeySource(SessionManager.HashId(SessionManager.LicenseSeed))

        '---> Creamos e inicializamos el estilo
        '----------------------------------------------------------------------------------------
        Using dsPar As DataTable = AppGlobals.Connection.Consultar(StringDecoder.Decode(-2072590845), True)
            Dim drPar As DataRow

            ' The query must return at least one row; Rows(0) on an empty table throws before any
            ' file is written.
            drPar = dsPar.Rows(0)

            ' If the blob cannot be decrypted with the license-derived key, the export ends
            ' silently: no file, no audit, no message.
            If Xml.TryLoad(CType(drPar.Item(StringDecoder.Decode(-2072621442)), Byte())) = False Then Exit Sub
            drPar = Nothing
        End Using

        '----------------------------------------------------------------------
        Dim xmlSproveedor As New SessionManager.EncryptedStore()
        ' The exported file can only be read back by a store whose key is hashed from this same
        ' text.
        xmlSproveedor.SetKeySource(SessionManager.HashText(Me.GetNameTextBox().Text))

        xmlSproveedor.SetValue(StringDecoder.Decode(-2072590976), CStr(Xml.GetValue(StringDecoder.Decode(-2072590976), String.Empty, 0)), 0)
        ' Missing values fall back to an empty string and 0; CStr turns the numeric default into
        ' "0" so both entries are stored as text.
        xmlSproveedor.SetValue(StringDecoder.Decode(-2072632778), CStr(Xml.GetValue(StringDecoder.Decode(-2072632778), 0, 0)), 0)
        xmlSproveedor.SetValue(StringDecoder.Decode(-2072590757), Me._company.RazonSocial, 0)
        xmlSproveedor.SetValue(StringDecoder.Decode(-2072590948), Me.GetCustomerCode1().IndiceCliente, 0)

        Dim Contactos As String = String.Empty
        Dim ItemCont As ListViewItem
        Dim drF As DataRow

        ' Each contact adds its item text, its Tag, two fields from the first query and its mail
        ' entries, with a field separator after each of the first four. A second separator is
        ' placed between contacts, for example contacts A (Tag 5) and B (Tag 8) give A,5,x,y,mails
        ' then the separator then B,8,....
        For Each ItemCont In Me.GetListView1().Items

            If Contactos.Length > 0 Then Contactos &= StringDecoder.Decode(-2072591295)

            ' Tag is written with CStr here and converted with CLng in the queries, so it must
            ' hold a value convertible to Long.
            Contactos &= ItemCont.Text & StringDecoder.Decode(-2072591173) & CStr(ItemCont.Tag) & StringDecoder.Decode(-2072591173)

            'buscamos el teléfono
            Using dsF As DataTable = AppGlobals.Connection.Consultar(StringDecoder.Decode(-2072590783) & CLng(ItemCont.Tag) & StringDecoder.Decode(-2072590604) & 601 & StringDecoder.Decode(-2072590634), True)
                ' Only the first row is used; a contact with no matching row throws and stops the
                ' whole export.
                drF = dsF.Rows(0)
                Contactos &= CStr(drF.Item(StringDecoder.Decode(-2072630114))) & StringDecoder.Decode(-2072591173) & CStr(drF.Item(StringDecoder.Decode(-2072588911))) & StringDecoder.Decode(-2072591173)
                drF = Nothing
            End Using

            '--->
            Using dsF As DataTable = AppGlobals.Connection.Consultar(StringDecoder.Decode(-2072592066) & 11 & StringDecoder.Decode(-2072622838) & 9 & StringDecoder.Decode(-2072622722) & CByte(23) & StringDecoder.Decode(-2072591955) & CLng(ItemCont.Tag) & StringDecoder.Decode(-2072591921) & 604 & StringDecoder.Decode(-2072592351), True)
                ' Mail entries are joined with their own separator, each as a text column and a
                ' Long column with another separator between them. When the query is empty nothing
                ' is added, so the contact's text ends with its trailing field separator.
                Dim Correos As String = String.Empty
                For Each drF In dsF.Rows
                    If Correos.Length > 0 Then Correos &= StringDecoder.Decode(-2072591179)
                    Correos &= CStr(drF.Item(StringDecoder.Decode(-2072614497))) & StringDecoder.Decode(-2072591185) & CLng(drF.Item(StringDecoder.Decode(-2072614484)))
                Next
                Contactos &= Correos
            End Using
        Next

        ' The whole contact string is stored under a single key.
        xmlSproveedor.SetValue(StringDecoder.Decode(-2072591270), Contactos, 0)

        '----------------------------------------------------------------------
        File.WriteAllBytes(NombreArchivo, xmlSproveedor.ToEncryptedBytes())

        '+++++
        Xml.Dispose()
        xmlSproveedor.Dispose()

        '---> Auditamos el proceso
        AppGlobals.Connection.Ejecutar(StringDecoder.Decode(-2072592375) & Me.Indice & StringDecoder.Decode(-2072618526), False)

        ' Message 2 of this form's language entries confirms the export.
        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 2, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
    End Sub


    ''' <summary>
    ''' Importa los datos del Proveedor de Servicios
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OpenDocument(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim NombreArchivo As String

        NombreArchivo = AppGlobals.Functions.AbrirArchivo(StringDecoder.Decode(-2072590361), StringDecoder.Decode(-2072590390), StringDecoder.Decode(-2072590804), StringDecoder.Decode(-2072590824))

        '---> Si NombreArchivo está en blanco, se canceló el diálogo
        '---------------------------------------------------------------------------------------------
        If NombreArchivo = String.Empty Then Exit Sub

        '---> Leemos el contenido del XML a Importar
        '---------------------------------------------------------------------------------------------
        Me.AccessBytes = File.ReadAllBytes(NombreArchivo)

        '---> Creamos e inicializamos 
        '---------------------------------------------------------------------------------------------
        Dim Xml As New SessionManager.EncryptedStore()
        ' The key comes from GetTextBox3's text; it must equal the text used when the file was
        ' exported, or TryLoad fails.
        Xml.SetKeySource(SessionManager.HashText(Me.GetTextBox3().Text))
        ' On failure message 4 is shown and the label is left as it was, although AccessBytes has
        ' already been replaced by the file's bytes.
        If Xml.TryLoad(File.ReadAllBytes(NombreArchivo)) = False Then
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 4, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
            Exit Sub
        End If

        '---> Mostramos el contenido del archivo
        '--------------------------------------------------------------------------------------------------------
        Me.GetLabel5().Text = CStr(Xml.GetValue(StringDecoder.Decode(-2072590757), String.Empty, 0))

        Xml.Dispose()

        '+++++
        Me.GetRecordList().SetFlaggedById(1, True)
    End Sub


    Private Sub OpenSelectionPartTwo(sender As Object, e As EventArgs) Handles Button4.Click
        ' The selection dialog opens only when GuardarVisible is True; kind 2 with row 0 means it
        ' is not tied to a grid row.
        If Me.GuardarVisible = False Then Exit Sub

        Me.ShowSelectionDialog(2, 0)
    End Sub

    Private Sub OpenSelectionPartThree(sender As Object, e As EventArgs) Handles Button5.Click
        ' Same rule as part two: nothing opens unless saving is available.
        If Me.GuardarVisible = False Then Exit Sub

        Me.ShowSelectionDialog(3, 0)
    End Sub


    ''' <summary>
    ''' Sends three values to the remote Operacion method and returns its decoded reply. The values
    ''' are the text boxes 9 and User plus data, joined by one decoded separator, UTF-8 encoded and
    ''' then Base64 encoded. On any exception the caller gets the same decoded failure text the
    ''' service itself can return, so callers test a single value.
    ''' </summary>
    Friend Function CallOperation(operation As Byte, data As String) As String
        Try
            Dim ob As New clavesx.operaciones
            ' The service address is GetTextBox8's text with a fixed decoded suffix appended.
            ob.Url = Me.GetTextBox8().Text & StringDecoder.Decode(-2072592285)

            Dim Datos(2) As String

            Datos(0) = Me.GetTextBox9().Text
            Datos(1) = Me.GetUserTextBox().Text
            Datos(2) = data

            Dim Result As String
            Dim sx As String() = Datos
            Dim stx As String

            ' With an empty data argument the joined text ends with the separator, e.g. "a", "b",
            ' "" becomes a, separator, b, separator.
            stx = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(Join(sx, StringDecoder.Decode(-2072592312))))
            Result = ob.Operacion(StringDecoder.Decode(-2072592320), operation, stx)

            Result = System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(Result))

            ' The failure reply triggers message 6 but is still returned, so ApplyCaptureLines can
            ' stop on it.
            If Result = StringDecoder.Decode(-2072592214) Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 6, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
            End If

            Return Result
        Catch
            ' Message 7 covers transport, Base64 and any other exception raised inside the call.
            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072613175), 7, String.Empty), MsgBoxStyle.Information, StringDecoder.Decode(-2072613549))
            Return StringDecoder.Decode(-2072592214)
        End Try
    End Function


    ''' <summary>
    ''' Sincroniza los datos de Servicio_Productos
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RebuildLines(sender As Object, e As EventArgs) Handles btnMigracionTerminar.Click
        Me.ApplyCaptureLines()
    End Sub

    ''' <summary>
    ''' Operation 1 feeds the first capture grid and operation 2 the second; a failure reply from
    ''' the first call returns before the second grid is touched.
    ''' </summary>
    Private Sub ApplyCaptureLines()
        Dim Result As String = String.Empty

        '---> Primero obtenemos la lista de Productos
        '---------------------------------------------------
        Result = Me.CallOperation(1, String.Empty)

        If Result = StringDecoder.Decode(-2072592214) Then Exit Sub

        '---> Ahora revisamos el primera grid de servicio_Productos (Uno)
        '--------------------------------------------------------------------
        Dim dg As objCaptura.Captura = Me.GetCapture1()
        Dim ln As objCaptura.Captura.capLinea
        Dim dts() As String
        Dim dt() As String
        Dim i As Integer
        Dim ii As Integer

        ' Drawing is suspended while rows are added, edited and deleted, and turned back on after
        ' the loop.
        dg.Dibujar = False

        ' Records are split on the same separator CallOperation uses to join its request; empty
        ' pieces, such as one after a trailing separator, are skipped.
        For Each f As String In Split(Result, StringDecoder.Decode(-2072592312))
            If f.Length = 0 Then Continue For
            ' Field 0 is the row id (Long), field 1 the text and field 2 a flag: 1 adds or
            ' updates, 0 removes, and any other flag is ignored.
            dts = Split(f, StringDecoder.Decode(-2072592232))

            ' Example: record 15, Name, 1 with no line whose additional value in that column is 15
            ' appends a line at TotalLineas holding Name and id 15.
            If dg.ExisteAdicional(CLng(dts(0)), StringDecoder.Decode(-2072589761)) = False And CByte(dts(2)) = 1 Then
                'agregamos el renglón
                dg.AgregarLinea()
                dg.Valor(StringDecoder.Decode(-2072589761), dg.TotalLineas) = dts(1)
                dg.Adicional(StringDecoder.Decode(-2072589761), dg.TotalLineas) = CLng(dts(0))

            ElseIf dg.ExisteAdicional(CLng(dts(0)), StringDecoder.Decode(-2072589761)) = True And CByte(dts(2)) = 1 Then

                '---> Renglón existe, actualizamos datos
                '----------------------------------------------------------------------------------------------
                For Each ln In dg.Lineas
                    ' Only the first line whose additional value matches is updated.
                    If ln.Adicional(StringDecoder.Decode(-2072589761)) = CLng(dts(0)) Then
                        ln.Valor(StringDecoder.Decode(-2072589761)) = dts(1)
                        Exit For
                    End If
                Next
            ElseIf CByte(dts(2)) = 0 Then

                '---> Eliminamos lRenglon
                '-----------------------------------------------------------------------------------
                i = 1
                Do While i <= dg.TotalLineas
                    ' Removal matches on LineaID. After a delete the index is stepped back so the
                    ' line that moved into position i is checked too: ids 3, 3, 4 with target 3
                    ' delete both 3s, then check 4.
                    If dg.LineaID(i) = CLng(dts(0)) Then
                        dg.EliminarLinea(i)
                        i = i - 1
                    End If

                    i = i + 1
                Loop
            End If
        Next
        dg.Dibujar = True
        dg = Nothing


        '---> Ahora, para el grid de EquipoEntregado
        '---------------------------------------------------------------------------------------------------------
        Result = Me.CallOperation(2, String.Empty)

        If Result = StringDecoder.Decode(-2072592214) Then Exit Sub

        Dim dg2 As objCaptura.Captura = Me.GetCapture2()
        Dim ln2 As objCaptura.Captura.capLinea

        dg2.Dibujar = False
        ' The second grid applies the same add, update and remove rules to the reply of operation
        ' 2.
        For Each f As String In Split(Result, StringDecoder.Decode(-2072592312))
            If f.Length = 0 Then Continue For
            dt = Split(f, StringDecoder.Decode(-2072592232))

            If dg2.ExisteAdicional(CLng(dt(0)), StringDecoder.Decode(-2072589761)) = False And CByte(dt(2)) = 1 Then
                'agregamos el renglón
                dg2.AgregarLinea()
                dg2.Valor(StringDecoder.Decode(-2072589761), dg2.TotalLineas) = dt(1)
                dg2.Adicional(StringDecoder.Decode(-2072589761), dg2.TotalLineas) = CLng(dt(0))

            ElseIf dg2.ExisteAdicional(CLng(dt(0)), StringDecoder.Decode(-2072589761)) = True And CByte(dt(2)) = 1 Then

                '---> Renglón existe, actualizamos datos
                '----------------------------------------------------------------------------------------------
                For Each ln2 In dg2.Lineas
                    If ln2.Adicional(StringDecoder.Decode(-2072589761)) = CLng(dt(0)) Then
                        ln2.Valor(StringDecoder.Decode(-2072589761)) = dt(1)
                        Exit For
                    End If
                Next
            ElseIf CByte(dt(2)) = 0 Then

                '---> Eliminamos lRenglon
                '-----------------------------------------------------------------------------------
                ii = 1
                Do While ii <= dg2.TotalLineas
                    If dg2.LineaID(ii) = CLng(dt(0)) Then
                        dg2.EliminarLinea(ii)
                        ii = ii - 1
                    End If

                    ii = ii + 1
                Loop

            End If
        Next
        dg2.Dibujar = True
        dg2 = Nothing


    End Sub

#End Region

    ''' <summary>
    ''' Only the column matching this decoded name reacts; it opens selection kind 4 for the clicked
    ''' row of the first grid.
    ''' </summary>
    Private Sub OnCaptureFieldFour(capture As objCaptura.Captura, column As String, row As Integer, value As Object, ByRef cancel As Boolean, ByRef handled As Boolean, isNew As Boolean) Handles Capture1.BotonAplicado
        Select Case column
            Case StringDecoder.Decode(-2072589798)
                Me.ShowSelectionDialog(4, row)

        End Select
    End Sub


    Private Sub OnCaptureFieldFive(capture As objCaptura.Captura, column As String, row As Integer, value As Object, ByRef cancel As Boolean, ByRef handled As Boolean, isNew As Boolean) Handles Capture2.BotonAplicado
        Select Case column
            Case StringDecoder.Decode(-2072589798)
                ' Kind 5 targets the clicked row of the second grid.
                Me.ShowSelectionDialog(5, row)
        End Select
    End Sub


    Private Sub RefreshGrid(sender As Object, e As EventArgs) Handles chkVariosActivoPredeterminado.CheckedChanged
        ' Flags record id 1 in the record list, the same step OpenDocument takes after an import.
        Me.GetRecordList().SetFlaggedById(1, True)
    End Sub
End Class
