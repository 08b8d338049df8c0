''' <summary>
''' Shows the product versions of three installed components, the database version and its last
''' update date, and keeps a live count of connected sessions refreshed by a timer. An update run
''' asks a licensing service for its address and the current package, compares the package's date
''' with the date stored in ZSBASES, downloads the package and waits for an external updater. It
''' then stores the extracted files in the database, runs a DDL script and records the new date
''' before ending the process. PackOrUnpackFields and XorTransform encode the requests to the
''' service and decode its replies. LoadStatusPanel must run first because it captures the button
''' caption and starts the timer.
''' </summary>
Public NotInheritable Class ClientUpdateForm
    ''' <summary>
    ''' Becomes True after the first LoadStatusPanel, so language loading, clearing and caption
    ''' capture happen once and later calls only refresh the version and database labels.
    ''' </summary>
    Private bNoProcedimientosIniciales As Boolean = False
    ''' <summary>
    ''' True only while LoadStatusPanel is filling the panel.
    ''' </summary>
    Private bBloqueando As Boolean
    ''' <summary>
    ''' Button caption taken after language loading and used as the prefix of the session count; it
    ''' stays empty until LoadStatusPanel has run once.
    ''' </summary>
    Private cMensajeInicial As String = String.Empty

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
    End Sub

    Public Sub LoadStatusPanel()
        bBloqueando = True
        If Not Me.bNoProcedimientosIniciales Then
            ' Runs on the first call only; the caption is read after CargarOpcionesVentana so the
            ' prefix is whatever text the button holds once the window options are loaded.
            FormManager.Languages.CargarOpcionesVentana(Me, 2, Me.GetFormKey(), False, True, Nothing, True, Nothing)
            FormManager.Functions.LimpiarVentana(Me)
            Me.cMensajeInicial = UsersButton.Text
        End If

        Dim oVer As System.Diagnostics.FileVersionInfo
        ' GetVersionInfo throws FileNotFoundException when a file is absent, so all three files
        ' must sit in the application directory for the panel to load.
        oVer = System.Diagnostics.FileVersionInfo.GetVersionInfo(My.Application.Info.DirectoryPath & "\ClaveELDETOR.dll")
        Dim oVerC As System.Diagnostics.FileVersionInfo
        oVerC = System.Diagnostics.FileVersionInfo.GetVersionInfo(My.Application.Info.DirectoryPath & "\ClaveCFG.exe")
        Dim oVerL As System.Diagnostics.FileVersionInfo
        oVerL = System.Diagnostics.FileVersionInfo.GetVersionInfo(My.Application.Info.DirectoryPath & "\ClaveFLT.exe")

        With oVer
            LocalVersionLabel.Text = .ProductMajorPart.ToString & "." & .ProductMinorPart.ToString & "." & _
                                .ProductBuildPart.ToString & "." & .ProductPrivatePart.ToString
        End With

        With oVerL
            SecondVersionLabel.Text = .ProductMajorPart.ToString & "." & .ProductMinorPart.ToString & "." & _
                                .ProductBuildPart.ToString & "." & .ProductPrivatePart.ToString
        End With

        With oVerC
            ThirdVersionLabel.Text = .ProductMajorPart.ToString & "." & .ProductMinorPart.ToString & "." & _
                                .ProductBuildPart.ToString & "." & .ProductPrivatePart.ToString
        End With

        ' Only the first row of ZSBASES is read; an empty table makes Rows(0) throw.
        Using oDatos As DataTable = FormManager.Connection.Consultar("SELECT * FROM ZSBASES", True)
            With oDatos.Rows(0)
                ServerLabel.Text = .Item("VERBAS")
                ' FECBAS holds a day number offset by 30000 from the OLE Automation day count, and
                ' 0 means no update has been recorded; e.g. 15000 becomes OA day 45000 and only
                ' its date part is shown.
                If CLng(.Item("FECBAS")) = 0 Then
                    LastUpdateLabel.Text = "No Registrada"
                Else
                    LastUpdateLabel.Text = FormManager.Functions.Formato(Date.FromOADate(CDbl(.Item("FECBAS")) + 30000).Date, DrataLor.Estructuras.tvTipoCampo.tvDate, 0, True, False)
                End If
            End With
        End Using

        bBloqueando = False
        Me.bNoProcedimientosIniciales = True

        ' The first count is taken right away rather than waiting for the first tick.
        UpdateTimer.Start()
        Me.ActualizarSesiones()
    End Sub

    Public Function GetFormKey() As String
        GetFormKey = "Configuraciones"
    End Function

    Private Sub UpdateTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpdateTimer.Tick
        ' While the application is flagged as stopped, ticks skip the database query.
        If FormManager.Connection.GeneralAplicacionDetenida Then
            Return
        End If
        Me.ActualizarSesiones()
    End Sub

    ''' <summary>
    ''' Counts rows of ZSSESUS whose USUSES differs from ESTUSU and whose FECUSU lies strictly
    ''' within 30 seconds of the server clock, in either direction. Server time is used, so the
    ''' local clock setting does not matter; e.g. a stamp 20 s old counts, while one exactly 30 s
    ''' old does not. The count goes both into the caption and into the button's Tag, which
    ''' UpdateButton_Click reads.
    ''' </summary>
    Private Sub ActualizarSesiones()
        Dim iContador As Integer = 0
        Dim dtAhora As Date = FormManager.Connection.HoraServidor()
        Using oDatos As DataTable = FormManager.Connection.Consultar("SELECT * FROM ZSSESUS WHERE USUSES<>ESTUSU", True)
            For Each oFila As DataRow In oDatos.Rows
                Dim fc As Date = oFila("FECUSU")
                If (DateDiff(DateInterval.Second, fc, dtAhora) < 30 And DateDiff(DateInterval.Second, fc, dtAhora) > -30) Then
                    iContador += 1
                End If
            Next
        End Using
        UsersButton.Text = Me.cMensajeInicial & ": " & CStr(iContador)
        UsersButton.Tag = iContador
    End Sub

    Private Sub UpdateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UpdateButton.Click
        ' An update is refused while any session is counted; before the first count, Tag is
        ' Nothing and CInt gives 0.
        If CInt(UsersButton.Tag) > 0 Then
            MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 9, String.Empty), vbInformation, "ClaveCFG")
            Exit Sub
        End If
        ' The timer is stopped so session queries do not run while the update is in progress; when
        ' ProcesoRegenerar ends the process, the lines after it never run.
        Me.UpdateTimer.Stop()
        Me.UpdateButton.Enabled = False
        Me.ProcesoRegenerar()
        Me.UpdateButton.Enabled = True
        UpdateTimer.Start()
    End Sub

    ''' <summary>
    ''' Runs the whole update inside one Try: every Error 5 or exception goes to the single Catch,
    ''' which shows message 7, and the window is unlocked afterwards. Only a successful run reaches
    ''' End, which terminates the application.
    ''' </summary>
    Private Sub ProcesoRegenerar()
        Dim oListadosLicencias As New ClaveCFG.belrator.Licencias
        Dim vsListadoArchivos() As String = New String() {}
        Dim cCadena As String = String.Empty
        Dim cDescargarVersion As String
        Dim cUrlServicio As String
        Dim lTeminarActualizacion As Long
        Dim lFechaBaseSL As Long

        FormManager.Functions.IniciarProgreso(1, True, 1, Me.FindForm)
        FormManager.Functions.MostrarMensajeAvance(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 1, String.Empty))
        FormManager.Functions.Avanzar()

        FormManager.Functions.BloquearVentana(Me, True)

        Try

            ' The first reply is unpacked into fields; field 0 must equal the expected marker,
            ' field 1 becomes the service URL and field 2 the base address for downloads.
            cCadena = oListadosLicencias.DireccionServidor("D")
            Me.PackOrUnpackFields(vsListadoArchivos, cCadena, False)
            If vsListadoArchivos(0) <> StringResolver.Decode(-2072587023) Then
                Error 5
            End If

            cUrlServicio = vsListadoArchivos(1)
            cDescargarVersion = vsListadoArchivos(2)
            oListadosLicencias.Url = cUrlServicio

            ' The request is rebuilt as three fields in order: "Download", "Listado" and a marker,
            ' then packed and sent to ListadoArchivos.
            ReDim vsListadoArchivos(2)
            vsListadoArchivos(1) = "Listado"
            vsListadoArchivos(0) = "Download"
            vsListadoArchivos(2) = StringResolver.Decode(-2072592986)

            cCadena = oListadosLicencias.ListadoArchivos(Me.PackOrUnpackFields(vsListadoArchivos, String.Empty, True), "D")
            Me.PackOrUnpackFields(vsListadoArchivos, cCadena, False)
            If vsListadoArchivos(0) <> StringResolver.Decode(-2072587191) Then
                Error 5
            End If

            Dim cArchivoActualizacion As String, cUrlDescargar As String
            ' Reply fields 3 and 5 give the package file name and its date number; Val turns
            ' non-numeric text into 0.
            cArchivoActualizacion = vsListadoArchivos(3)
            cUrlDescargar = vsListadoArchivos(4)
            lFechaBaseSL = Val(vsListadoArchivos(5))

            Using oDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072593008), True)
                lTeminarActualizacion = CType(oDatos.Rows(0).Item("FECBAS"), Long)
            End Using

            ' Either branch asks the user to confirm, with message 2 when the dates differ and
            ' message 3 when they match; answering No leaves the Try block and only unlocks the
            ' window.
            If lTeminarActualizacion <> lFechaBaseSL Then
                FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 2, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "ClaveCFG")
                If FormManager.LastMessageResult = MsgBoxResult.No Then
                    Exit Try
                End If
            Else
                FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 3, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "ClaveCFG")
                If FormManager.LastMessageResult = MsgBoxResult.No Then
                    Exit Try
                End If
            End If

            FormManager.Functions.TerminarProgreso()
            FormManager.Functions.IniciarProgreso(1, True, 2, Me.FindForm)
            FormManager.Functions.MostrarMensajeAvance(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 4, String.Empty))
            FormManager.Functions.Avanzar()
            ' Errors are ignored here because the folder may already exist and the old package may
            ' not exist.
            Try
                System.IO.Directory.CreateDirectory(My.Application.Info.DirectoryPath & "\temp_actualizar_clavecfg\")
            Catch
            End Try
            Try
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\temp_actualizar_clavecfg.actualizacion_")
            Catch
            End Try
            ' The URL is the download base followed by the file name; the arguments show the
            ' progress UI, allow a 100 ms connection timeout and overwrite the target.
            My.Computer.Network.DownloadFile(cDescargarVersion & cArchivoActualizacion, _
                                My.Application.Info.DirectoryPath & "\temp_actualizar_clavecfg.actualizacion_", String.Empty, String.Empty, True, 100, True, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
            FormManager.Functions.MostrarMensajeAvance(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 8, String.Empty))
            FormManager.Functions.Avanzar()
            ' Wait is True and the timeout is -1, so execution stops here until the updater
            ' process exits, then pauses three more seconds.
            Shell(My.Application.Info.DirectoryPath & "\ClaveCFG-Actualizar.exe", AppWinStyle.NormalFocus, True, -1)
            System.Threading.Thread.Sleep(3000)

            FormManager.Functions.TerminarProgreso()

            ' The order matters: files are stored first, the DDL runs next, and the date is
            ' written last. A failure in either step skips the date update, so the next run still
            ' sees differing dates.
            Me.ActualizarProgramas()
            Me.EjecutarDDLActualizacion()

            FormManager.Connection.Ejecutar("UPDATE ZSBASES SET FECBAS=" & CStr(lFechaBaseSL) & StringResolver.Decode(-2072593403), False)

            MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 6, String.Empty), vbInformation, "ClaveCFG")
            System.Threading.Thread.Sleep(1000)
            End
        Catch
            MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 7, String.Empty), MsgBoxStyle.Exclamation)
        Finally
        End Try

        FormManager.Functions.BloquearVentana(Me, False)
        FormManager.Functions.TerminarProgreso()
    End Sub

    ''' <summary>
    ''' Reads the DDL file line by line and joins lines with a space until the text ends with ";" or
    ''' starts with "DROP ", then executes it; e.g. "CREATE TABLE X (" and "A INT);" run as one
    ''' statement. Text left without a terminator at the end is never executed. The file is deleted
    ''' only after every statement succeeds, and Throw passes any failure to ProcesoRegenerar's
    ''' Catch. The progress bar is closed even when no file exists.
    ''' </summary>
    Private Sub EjecutarDDLActualizacion()
        Dim cSql As String

        If Dir(My.Application.Info.DirectoryPath & "\temp_actualizar_clavecfg.ddl", vbArchive) <> String.Empty Then
            Dim vsInstrucciones() As String = New String() {}
            vsInstrucciones = System.IO.File.ReadAllLines(My.Application.Info.DirectoryPath & "\temp_actualizar_clavecfg.ddl")
            Try
                cSql = String.Empty
                Dim cInstruccion As String
                FormManager.Functions.IniciarProgreso(1, True, vsInstrucciones.Length, Me.FindForm)
                FormManager.Functions.MostrarMensajeAvance(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 5, String.Empty))
                For Each cInstruccion In vsInstrucciones
                    FormManager.Functions.Avanzar()
                    cSql &= If(cSql = String.Empty, cInstruccion, " " & cInstruccion)
                    If cSql.EndsWith(";") Or (cSql.StartsWith("DROP ") And cSql <> String.Empty) Then
                        FormManager.Connection.Ejecutar(cSql, False)
                        cSql = String.Empty
                    End If
                Next
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\temp_actualizar_clavecfg.ddl")
            Catch
                Throw
            End Try
        End If

        FormManager.Functions.TerminarProgreso()
    End Sub

    ''' <summary>
    ''' In pack mode, each field gets a six-digit length prefix and the whole batch gets a six-digit
    ''' total prefix; e.g. {"ab","c"} gives "000015000002ab000001c". That text is encoded by
    ''' XorTransform, converted to ASCII bytes and returned as Base64. Unpack mode reverses these
    ''' steps into vsCadenas, and the return value is then the batch length as text.
    ''' </summary>
    Public Function PackOrUnpackFields(ByRef vsCadenas() As String, ByVal cCadena As String, ByVal bAscii As Boolean) As String
        Dim cCadenaB64 As String
        Dim cListadoBatch As String, i As Integer

        If bAscii Then
            cListadoBatch = String.Empty
            For i = 0 To UBound(vsCadenas)
                cListadoBatch = cListadoBatch & Format(Len(vsCadenas(i)), "000000") & vsCadenas(i)
            Next
            cListadoBatch = Format(Len(cListadoBatch), "000000") & cListadoBatch

            'Stream: cListadoBatch
            'Recorrer y permutar letras
            cCadenaB64 = Convert.ToBase64String(System.Text.Encoding.ASCII.GetBytes(Me.XorTransform(cListadoBatch, True)))
        Else
            ' The array is reset to one element, so an empty batch yields a single element holding
            ' Nothing.
            ReDim vsCadenas(0)

            'Stream: cCadena
            cCadena = System.Text.Encoding.ASCII.GetString(System.Convert.FromBase64String(cCadena))

            'Depermuta letras
            'Recorrer por tamanos
            'Almancenar en vector listados
            'Stream: vsCadenas()
            cListadoBatch = Me.XorTransform(cCadena, False)
            cCadenaB64 = Val(Microsoft.VisualBasic.Left(cListadoBatch, 6))
            ' Drops the total-length header and keeps as many characters as it declares.
            cListadoBatch = Microsoft.VisualBasic.Mid(cListadoBatch, 7, Val(Microsoft.VisualBasic.Left(cListadoBatch, 6)))
            i = 0
            While Len(cListadoBatch) > 0
                'almacenamiento
                If i > 0 Then
                    ReDim Preserve vsCadenas(i)
                End If
                ' Each pass reads a six-digit length, takes that many characters after it, and
                ' then removes the header plus the field from the front.
                vsCadenas(i) = Microsoft.VisualBasic.Mid(cListadoBatch, 7, Val(Microsoft.VisualBasic.Left(cListadoBatch, 6)))
                cListadoBatch = Microsoft.VisualBasic.Right(cListadoBatch, Len(cListadoBatch) - Len(vsCadenas(i)) - 6)
                i = i + 1
            End While
        End If

        Return cCadenaB64
    End Function

    ''' <summary>
    ''' Encoding maps each character to its 1-based position in cBase, XORs that position with the
    ''' next key character code (cycling over the key) and prepends the result, so the output comes
    ''' out reversed. Decoding reads from the end, which restores both the original order and the
    ''' key alignment, and maps each value back through cBase. Characters not found in cBase are
    ''' dropped, and repeated characters in cBase are harmless because InStr returns the first
    ''' match, which Mid gives back.
    ''' </summary>
    Public Function XorTransform(ByVal cTexto As String, ByVal bEncriptar As Boolean) As String
        Static cLlave As String
        Dim i As Integer, j As Integer, k As Integer, l As Integer, m As String
        Dim iPos As Integer
        Const cBase As String = "0123456789 !" & Chr(34) & "#$%&'()*+,-./90123456789:;<=>?@ABCDEFGHIJKLMNOPQRSTUVWXYZ WXYZ[\]^_`abcdefghijklmnopqrstuvw"

        cLlave = Hex(Val(Oct(7905272)))

        ' Leading and trailing spaces are lost in both directions.
        cTexto = Trim(cTexto)
        m = String.Empty
        If bEncriptar Then
            i = 1
            j = 1
            Do While i <= Len(cTexto)
                iPos = 0
                While iPos = 0
                    iPos = InStr(1, cBase, Mid(cTexto, i, 1), CompareMethod.Binary)
                    If iPos = 0 Then
                        cTexto = Mid(cTexto, 1, i - 1) & Mid(cTexto, i + 1, Len(cTexto) - 1)
                        If Len(cTexto) = 0 Then
                            Return m
                        End If
                    End If
                End While
                k = Asc(Mid(cLlave, j, 1))
                l = iPos Xor k
                ' A result of 32 is written as 255, and decoding turns it back into 32, so the
                ' encoded text holds no spaces for the Trim to strip.
                If l = 32 Then
                    l = 255
                End If
                m = Chr(l) & m
                i = i + 1
                j = j + 1
                If j > Len(cLlave) Then
                    j = 1
                End If
            Loop
        Else
            i = Len(cTexto)
            j = 1
            Do While i >= 1
                iPos = Asc(Mid(cTexto, i, 1))
                If iPos = 255 Then
                    iPos = 32
                End If
                k = Asc(Mid(cLlave, j, 1))
                l = k Xor iPos
                m = m & Mid(cBase, l, 1)
                i = i - 1
                j = j + 1
                If j > Len(cLlave) Then
                    j = 1
                End If
            Loop
        End If

        Return m
    End Function

    ''' <summary>
    ''' Collects the file names from the update folder, skipping one name and one ending, and
    ''' remembers the file matching the executable name. Each remaining file except one more
    ''' excluded name is written as bytes into a table row keyed by file name; the row is created
    ''' with defaults if it is missing. Then the connection string is written to a per-user file and
    ''' the executable is run. Files that do not carry the skipped ending are deleted at the end.
    ''' </summary>
    Private Sub ActualizarProgramas()
        Dim cEjecutable As String
        Dim cArchivo As String
        Dim vsListadoArchivos() As String = New String() {}
        Dim cDirectorio As String
        Dim cNombre As String
        Dim vbContenido() As Byte
        Dim oFila As DataRow
        Dim cBorrar As String

        cArchivo = Dir(My.Application.Info.DirectoryPath & StringResolver.Decode(-2072593205), vbArchive)
        cEjecutable = String.Empty
        Do While cArchivo <> String.Empty
            If cArchivo.ToLower <> StringResolver.Decode(-2072592578) And Not cArchivo.EndsWith(StringResolver.Decode(-2072592606)) Then
                If cArchivo.ToLower = StringResolver.Decode(-2072592612) Then
                    cEjecutable = cArchivo
                End If
                ' The array grows by one element for each accepted name.
                ReDim Preserve vsListadoArchivos(vsListadoArchivos.Length)
                vsListadoArchivos(vsListadoArchivos.Length - 1) = cArchivo
            End If
            cArchivo = Dir()
        Loop

        cDirectorio = My.Application.Info.DirectoryPath & StringResolver.Decode(-2072592637)
        FormManager.Functions.IniciarProgreso(1, True, vsListadoArchivos.Length, Me.FindForm)
        For Each cNombre In vsListadoArchivos
            Try
                FormManager.Functions.Avanzar()
                If cNombre.ToLower <> StringResolver.Decode(-2072592578) And Not cNombre.ToLower.EndsWith(StringResolver.Decode(-2072592606)) And cNombre.ToLower <> StringResolver.Decode(-2072592523) Then
                    vbContenido = System.IO.File.ReadAllBytes(cDirectorio & cNombre)
                    FormManager.Functions.MostrarMensajeAvance(FormManager.Languages.MensajePantallaReferencia(Me.GetFormKey(), StringResolver.Decode(-2072613175), 8, String.Empty) & ": " & cNombre)
                    Application.DoEvents()
                    ' Single quotes in the file name are doubled so it stays inside a SQL string
                    ' literal in both the statement and the query.
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072592542) & cNombre.Replace("'", "''") & StringResolver.Decode(-2072616111), False)
                    Using oTabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072592455) & cNombre.Replace("'", "''") & StringResolver.Decode(-2072616111), StringResolver.Decode(-2072616040), False, True)
                        If oTabla.Rows.Count = 0 Then
                            oFila = oTabla.NewRow
                            oTabla.Rows.Add(oFila)
                            FormManager.Connection.ValoresPredeterminados(oTabla, oFila)
                        Else
                            oFila = oTabla.Rows(0)
                        End If
                        oFila(StringResolver.Decode(-2072614519)) = cNombre
                        ' The file's bytes are stored in column FECUSU of the saved row.
                        oFila("FECUSU") = vbContenido
                        oFila(StringResolver.Decode(-2072616119)) = Now
                        FormManager.Connection.Guardar(StringResolver.Decode(-2072616040), True)
                    End Using
                    Me.FindForm.Refresh()
                    System.Threading.Thread.Sleep(1000)
                End If
            Catch
                ' A failure shows the error, and Error 5 then ends the loop and falls into
                ' ProcesoRegenerar's Catch, so the later steps are skipped.
                MsgBox(CStr(Err.Number) & ": " & Err.Description, MsgBoxStyle.OkOnly)
                Error 5
            End Try
        Next

        ' The executable runs only if it was found in the listing, after all files have been
        ' stored.
        If cEjecutable.Length > 0 Then
            System.IO.File.WriteAllLines(FormManager.ActiveUserName & StringResolver.Decode(-2072592482), New String() {FormManager.Connection.CadenaConexion})
            FormManager.Functions.EjecutarPrograma(cDirectorio & cEjecutable, StringResolver.Decode(-2072592511), True)
        End If

        For Each cBorrar In vsListadoArchivos
            Try
                ' Delete errors are ignored, so a file still locked or already gone does not stop
                ' cleanup.
                If Not cBorrar.EndsWith(StringResolver.Decode(-2072592606)) Then
                    System.IO.File.Delete(cDirectorio & cBorrar)
                End If
            Catch
            End Try
        Next

        FormManager.Functions.TerminarProgreso()
    End Sub

    ''' <summary>
    ''' Opens the connected-users window modally after loading it; Finally disposes it even if
    ''' loading fails.
    ''' </summary>
    Private Sub UsersButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsersButton.Click
        Dim fClavesUsuario As New ClaveCFG.frmUsuariosConectados
        Try
            With fClavesUsuario
                .Cargar()
                .ShowDialog(Me.FindForm)
            End With
        Finally
            fClavesUsuario.Dispose()
        End Try
    End Sub
End Class
