''' <summary>
''' Keeps the program files under ReportFolder matching the copies stored in the database, after
''' checking the database version and active sessions.
''' </summary>
Friend Module DatabaseSync
#Region "---===  VARIABLES PRIVADAS  ===---"
    Private nVersion As Integer
    Private bNuevaInstalacion As Boolean
#End Region

#Region "---===  COMPROBACIÓN DE ACTUALIZACIONES DISPONIBLES  ===---"
    ''' <summary>
    ''' Comprueba que todo esté configurado antes de realizar un proceso de actualización
    ''' </summary>
    Public Function EnsureUpToDate(bPrimeraActualizacion As Boolean) As Boolean
        Dim arrFicheroAcceso As String()

        'Consultar la versión de la base de datos
        Using dtrVersion As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884988085), True)
            ' Expects at least one row, and the version is read from the first one.
            nVersion = CInt(dtrVersion.Rows(0).Item(ResourceStringDecoder.GetString(1884957554)))
        End Using

        Using dtrUsuariosActivos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884988061), True)
            ' Any returned row stops the update before anything is written or run.
            If dtrUsuariosActivos.Rows.Count > 0 Then
                MsgBox(DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884987978), 3), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                Return False
            End If
        End Using

        ' Only a first update may try to raise the version. Any other mismatch with 202 falls
        ' through to the error below.
        If bPrimeraActualizacion AndAlso 202 <> nVersion Then
            Using dtrFicheroAcceso = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884987992), True)
                If dtrFicheroAcceso.Rows.Count > 0 Then
                    MsgBox(DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884987978), 2), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                    Return False
                End If
            End Using

            If bPrimeraActualizacion Then
                'Escribir la cadena de conexión en el fichero
                arrFicheroAcceso = New String() {AppUtilities.Connection.CadenaConexion}
                ' The connection string is written before the process starts, so the file exists
                ' when the process runs.
                IO.File.WriteAllLines(AppUtilities.ReportFolder & ResourceStringDecoder.GetString(1884987909), arrFicheroAcceso)

                AppUtilities.RunProcess(AppUtilities.ReportFolder & ResourceStringDecoder.GetString(1884987926), ResourceStringDecoder.GetString(1884988395), True)

                'Consultar de nuevo la versión
                Using dtrVersion As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884988085), True)
                    nVersion = CInt(dtrVersion.Rows(0).Item(ResourceStringDecoder.GetString(1884957554)))
                End Using
            End If
        End If

        ' The message shows the version found and the required 202.
        If (202 <> nVersion) Then
            MsgBox(DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884987978), 1) & ResourceStringDecoder.GetString(1884988410) & nVersion & ResourceStringDecoder.GetString(1884988368) & 202, MsgBoxStyle.Information, AppUtilities.CurrentUserName)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Comprueba si algún fichero configurado en el sistema falta o tiene otra fecha
    ''' </summary>
    Friend Function NeedsFileRefresh() As Boolean
        ' Stops at the first missing or out-of-date file.
        Using dtrFicheros = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884988330), True)
            For Each drwFichero As DataRow In dtrFicheros.Rows
                'Localizar el fichero a actualizar
                Dim sFichero = CStr(drwFichero.Item(ResourceStringDecoder.GetString(1884964624))).Replace("|"c, "."c)

                If Not IO.File.Exists(AppUtilities.ReportFolder & sFichero) Then
                    Return True
                End If
                ' FechaFichero truncates to whole UTC seconds, so the stored date must match to
                ' the second.
                If (FechaFichero(AppUtilities.ReportFolder & sFichero) <> CDate(drwFichero.Item(ResourceStringDecoder.GetString(1884948583)))) Then
                    Return True
                End If
            Next drwFichero
        End Using

        Return False
    End Function
#End Region

#Region "---===  ACTUALIZACIÓN DE LOS FICHEROS DEL PROGRAMA  ===---"
    Private ProgressBar As ProgressBar
    Private lblFichero As Label

    ''' <summary>
    ''' Obtiene y actualiza los ficheros en la BASE DE DATOS y los guarda en el DISCO DURO
    ''' </summary>
    Public Function DownloadFiles(prgBar As ProgressBar, lblInfo As Label, sIdVersion As String, sencriptado As String, sFicheroEjecutar As String, sDirectorioEjecutar As String) As Boolean
        ' Kept in module fields so ChangeStatus and ActualizarFicherosDelPrograma can update them
        ' while the download runs.
        ProgressBar = prgBar
        lblFichero = lblInfo

        ChangeStatus(ResourceStringDecoder.GetString(1884988264))
        System.Threading.Thread.Sleep(1000)

        ' Starts empty and grows by one slot for each file that needs downloading.
        Dim nIdFicheros As Long() = New Long() {}

        'Extraer toda la tabla con los datos de los Ficheros a Actualizar
        Dim sFichero As String
        Dim nTotalPeso As Long
        nTotalPeso = 0

        Using dtrFicheros = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884988203), True)
            Dim bDirectorioFichero As Boolean

            For Each drwFichero As DataRow In dtrFicheros.Rows
                'Definir que si he de descargar o no el fichero
                bDirectorioFichero = False

                'Localizar el fichero a actualizar
                sFichero = CType(drwFichero.Item(ResourceStringDecoder.GetString(1884964624)), String).Replace("|"c, "."c)

                'Comprobar si existe el fichero y si no tiene la misma fecha que la que hay dentro de la BD
                If Not IO.File.Exists(AppUtilities.ReportFolder & sFichero) Then
                    bDirectorioFichero = True
                Else
                    If (FechaFichero(AppUtilities.ReportFolder & sFichero) <> CDate(drwFichero.Item(ResourceStringDecoder.GetString(1884948583)))) Then
                        bDirectorioFichero = True
                    End If
                End If

                If bDirectorioFichero Then
                    ReDim Preserve nIdFicheros(nIdFicheros.Length)
                    nIdFicheros(nIdFicheros.Length - 1) = CType(drwFichero.Item(ResourceStringDecoder.GetString(1884948574)), Long)
                    ' Only files that will be downloaded add to the total, so the bar covers just
                    ' this run.
                    nTotalPeso += CType(drwFichero.Item(ResourceStringDecoder.GetString(1884948593)), Long)
                End If
            Next drwFichero
        End Using

        prgBar.Value = 0
        ' The progress bar counts in KB, the same unit used when it advances per block. For
        ' example, 3,145,728 bytes gives a maximum of 3072.
        prgBar.Maximum = CInt(nTotalPeso / 1024)

        Dim arrFicherosALlevarseACarpeta As String() = New String() {}

        ChangeStatus(ResourceStringDecoder.GetString(1884987630))
        If Not ActualizarFicherosDelPrograma(nIdFicheros, arrFicherosALlevarseACarpeta) Then
            Return False
        End If

        ' Fills the bar at the end, whatever rounding left behind.
        ProgressBar.Value = ProgressBar.Maximum

        ChangeStatus(ResourceStringDecoder.GetString(1884987603))
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(1000)

        ProgressBar = Nothing
        lblFichero = Nothing

        'Escribir el listado de ficheros que hay que llevarse a la Carpeta porque no se han acabado de copiar (bloqueados por el SO, etc)
        IO.File.WriteAllLines(AppUtilities.ReportFolder & ResourceStringDecoder.GetString(1884987571), arrFicherosALlevarseACarpeta)

        Dim sCadenaConexionTMP As String = sFicheroEjecutar & ResourceStringDecoder.GetString(1884954620) & sDirectorioEjecutar
        ' The file and directory are joined, scrambled with key 12345678 and Base64-encoded, so
        ' the argument is plain text.
        sCadenaConexionTMP = Convert.ToBase64String(SecurityProbe.ScrambleBytes(System.Text.Encoding.UTF8.GetBytes(sCadenaConexionTMP), 12345678))
        AppUtilities.RunProcess(AppUtilities.ReportFolder & ResourceStringDecoder.GetString(1884987523), sIdVersion & ResourceStringDecoder.GetString(1884954620) & sencriptado & ResourceStringDecoder.GetString(1884954620) & sCadenaConexionTMP, False)

        Return True
    End Function

    ''' <summary>
    ''' Importa todos los ficheros de la base de datos y los guarda en el sistema de archivos
    ''' </summary>
    Private Function ActualizarFicherosDelPrograma(nIdFicheros As Long(), ByRef arrFicherosALlevarseACarpeta As String()) As Boolean
        ' A running total of decompressed bytes across all files, which drives the progress bar.
        Dim nBytesYaDescargados As Long = 0 'Cuantos han bajado ya
        Dim nTotalBytesADescargar As Integer
        Dim nPosicionDeArray As Integer = 0

        ' Despite its name, this holds the last index of nIdFicheros. An empty array gives -1, so
        ' the loop is skipped and True is returned.
        nTotalBytesADescargar = CType(nIdFicheros.Length - 1, Integer)

        For nPosicionId As Integer = 0 To nTotalBytesADescargar
            Dim idFichero As Long = nIdFicheros(nPosicionId)

            Dim sRutaCompleta As String = String.Empty
            Dim dInfo As DateTime = Nothing

            'Saco los datos del fichero a actualizar 
            Using dtrFichero = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884987541) & CStr(idFichero), True)
                With dtrFichero.Rows(0)
                    sRutaCompleta = CStr(.Item(ResourceStringDecoder.GetString(1884964624))).Replace("|"c, "."c)
                    dInfo = CDate(.Item(ResourceStringDecoder.GetString(1884948583)))
                End With
            End Using

            ' Any failure while building a file ends the whole run with False. Files already moved
            ' stay in place.
            Try
                'Me traigo todos los datos que haya en el fichero
                Using dtrFicheroDescargando = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884987457) & CStr(idFichero) & ")", True)
                    'Creo el fichero en sí
                    Using fs As New IO.FileStream(AppUtilities.LastPath & sRutaCompleta, IO.FileMode.Create, IO.FileAccess.Write, IO.FileShare.None)

                        ' Blocks are written in the order the query returns them, and that order
                        ' becomes the file's byte order.
                        For Each drwDescarga As DataRow In dtrFicheroDescargando.Rows
                            Dim arrBytesDescarga As Byte() = New Byte() {}

                            Using dtrBloque = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884987409) & CStr(CLng(drwDescarga.Item(ResourceStringDecoder.GetString(1884948574)))), True)
                                With dtrBloque.Rows(0)
                                    arrBytesDescarga = AppUtilities.DecompressBytes(CType(.Item(ResourceStringDecoder.GetString(1884949251)), Byte()), CType(.Item(ResourceStringDecoder.GetString(1884948583)), Long))
                                End With
                            End Using

                            nBytesYaDescargados += arrBytesDescarga.Length
                            ProgressBar.Value = CInt(nBytesYaDescargados / 1024)

                            ProgressBar.Refresh()
                            ProgressBar.Parent.Refresh()
                            ' Lets the form repaint and respond while this runs on the UI thread.
                            System.Windows.Forms.Application.DoEvents() ' Por si el proceso está en el Form Principal

                            fs.Write(arrBytesDescarga, 0, arrBytesDescarga.Length)
                            fs.Flush()
                        Next drwDescarga
                        fs.Close()
                    End Using

                    'Asignar fecha de creación y modificación igual a que antes
                    EstablecerHorasFichero(AppUtilities.LastPath & sRutaCompleta, dInfo)
                End Using
            Catch
                Return False
            End Try

            Try
                'Pasar el fichero generado al Directorio de Trabajo
                IO.File.Copy(AppUtilities.LastPath & sRutaCompleta, AppUtilities.ReportFolder & sRutaCompleta, True)
                IO.File.Delete(AppUtilities.LastPath & sRutaCompleta)

                'Asignar fecha de creación y modificación igual a que antes
                EstablecerHorasFichero(AppUtilities.ReportFolder & sRutaCompleta, dInfo)
            Catch
                ' A locked target, or a failed delete after the copy, lands here. The temporary
                ' file under LastPath is then listed for later replacement, unless its path
                ' contains the given text.
                If Not sRutaCompleta.Contains(ResourceStringDecoder.GetString(1884987901)) Then
                    ReDim Preserve arrFicherosALlevarseACarpeta(nPosicionDeArray)
                    arrFicherosALlevarseACarpeta(nPosicionDeArray) = AppUtilities.LastPath & sRutaCompleta
                    nPosicionDeArray += 1
                End If
            End Try

        Next nPosicionId
        Return True
    End Function

    ''' <summary>
    ''' Actualiza un TextoComo Proceso Actual
    ''' </summary>
    Private Sub ChangeStatus(sTexto As String)
        ' Requires lblFichero, which DownloadFiles sets. Refreshing the parent repaints at once,
        ' because the UI thread stays busy.
        With lblFichero
            .Text = sTexto
            .Parent.Refresh()
        End With
    End Sub

    ''' <summary>
    ''' Establecer un fichero con las fechas originales
    ''' </summary>
    Private Sub EstablecerHorasFichero(sDirectorioFichero As String, dInfo As DateTime)
        ' The stored date is treated as UTC, which matches FechaFichero reading LastWriteTimeUtc.
        IO.File.SetCreationTime(sDirectorioFichero, DateTime.SpecifyKind(dInfo, DateTimeKind.Utc))
        IO.File.SetLastWriteTime(sDirectorioFichero, DateTime.SpecifyKind(dInfo, DateTimeKind.Utc))
    End Sub

    ''' <summary>
    ''' Verifica la Fecha de un Fichero concreto
    ''' </summary>
    Private Function FechaFichero(sDirectorio As String) As Date
        Dim strFecha As New System.IO.FileInfo(sDirectorio)
        Dim ultimaEscritura As Date = strFecha.LastWriteTimeUtc()
        ' Drops the milliseconds, so 10:15:30.750 becomes 10:15:30. The result has Unspecified
        ' kind, and DateTime equality compares only ticks.
        Return New DateTime(ultimaEscritura.Year, ultimaEscritura.Month, ultimaEscritura.Day, ultimaEscritura.Hour, ultimaEscritura.Minute, ultimaEscritura.Second)
    End Function
#End Region

End Module
