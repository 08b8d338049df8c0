' Exports stored CFD documents to a chosen folder: the user picks a destination and options, and
' each selected record is written to disk. Cargar must run first, because it passes in the grid
' and column that Descargar reads and restores the saved options. Each checkbox handler writes its
' option back to the settings store at once. Descargar builds a type filter from the grid's row
' tags and queries the matching records. For each record it fetches the document bytes by type,
' deletes old files with the same base name, optionally renders PDF and XML copies, and writes the
' bytes with a .zip extension. The form hides while it runs and closes when it finishes or fails.
Imports DrataLor

Public Class frm_rDescargarCFD

    ''' <summary>
    ''' Starts True and is set False only in FormClosing, so it tells whether this form is still
    ''' open.
    ''' </summary>
    Public Abierto As Boolean = True

    ''' <summary>
    ''' Both fields are set only by Cargar; Descargar reads miListado.Rows, so calling it before
    ''' Cargar fails on a null reference.
    ''' </summary>
    Private miListado As DataGridView
    Private miColumna As Integer

    Public Sub Cargar(mListado As DataGridView, mColumna As Integer)
        miListado = mListado
        miColumna = mColumna

        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Nombre, False, True, Nothing, True, Nothing)
        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "Descargando {1}", 3, String.Empty)

        TitleLabel.Text = CStr(AppGlobals.ReadKeyValue("RptDestino", ""))

        ' RptCFDPDF stores 1 for checked, but the other two keys store 0 for checked, so their
        ' default of 1 leaves them unchecked; the CheckedChanged handlers write the same mapping,
        ' so a saved state reloads unchanged.
        DatedFolderCheckBox.Checked = (CByte(AppGlobals.ReadKeyValue("RptCFDPDF", 1)) = 1)
        IncludeFirstFileCheckBox.Checked = (CByte(AppGlobals.ReadKeyValue("RptDescargarTxtsAncoForTipoCliente", 1)) = 0)
        IncludeSecondFileCheckBox.Checked = (CByte(AppGlobals.ReadKeyValue("RptDescargarTxtsAncoForAddendaTarjeta", 1)) = 0)
    End Sub

    Public ReadOnly Property Nombre As String
        Get
            Return "frm_rDescargarCFD"
        End Get
    End Property

    Private Sub frm_rDescargarCFD_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Abierto = False
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Close()
    End Sub

    Private Sub BrowseButton_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click
        Dim mNuevo As String = AppGlobals.Functions.AbrirCarpeta("RptDestino")
        ' An empty result leaves the previous destination in the label.
        If mNuevo = String.Empty Then Exit Sub
        TitleLabel.Text = mNuevo
    End Sub

    Private Sub DatedFolderCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles DatedFolderCheckBox.CheckedChanged
        AppGlobals.WriteKeyValue("RptCFDPDF", CByte(IIf(DatedFolderCheckBox.Checked, 1, 0)))
    End Sub

    Private Sub IncludeFirstFileCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles IncludeFirstFileCheckBox.CheckedChanged
        AppGlobals.WriteKeyValue("RptDescargarTxtsAncoForTipoCliente", CByte(IIf(IncludeFirstFileCheckBox.Checked, 0, 1)))
    End Sub

    Private Sub IncludeSecondFileCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles IncludeSecondFileCheckBox.CheckedChanged
        AppGlobals.WriteKeyValue("RptDescargarTxtsAncoForAddendaTarjeta", CByte(IIf(IncludeSecondFileCheckBox.Checked, 0, 1)))
    End Sub

    Private Sub DownloadButton_Click(sender As Object, e As EventArgs) Handles DownloadButton.Click
        Descargar()
    End Sub

    Private Sub Descargar()
        Dim tIn As String = "0"

        For Each mRenglon As DataGridViewRow In miListado.Rows
            ' Rows add to the filter only when miColumna is 0; otherwise the filter stays "0, 6)".
            If miColumna <> 0 Then
                Stop
                Continue For
            End If

            ' Each row's Tag must convert to Long or the export stops before any query runs.
            tIn &= "," & CStr(CLng(mRenglon.Tag))
        Next

        tIn &= ", 6)"

        Dim mCarpetaDestino As String = TitleLabel.Text
        If DatedFolderCheckBox.Checked Then
            ' The dated subfolder comes from the server clock, not the local one, as year then
            ' two-digit month, so month 3 becomes "03"; CreateDirectory also makes the year folder
            ' if needed.
            With AppGlobals.Connection.HoraServidor()
                mCarpetaDestino &= "\" & CStr(.Year) & "\" & Format(.Month, "00")
                If Not IO.Directory.Exists(mCarpetaDestino) Then IO.Directory.CreateDirectory(mCarpetaDestino)
            End With
        End If
        ' A separator is added with or without the dated option, so names are appended inside
        ' the chosen folder.
        mCarpetaDestino &= "\"

        ' These are read before Hide, so the options for the whole run are the ones on screen at
        ' the click.
        Dim mIncluirPDF As Boolean = IncludeFirstFileCheckBox.Checked
        Dim mIncluirXML As Boolean = IncludeSecondFileCheckBox.Checked

        Me.Hide()
        Try

        Using mRegistros As DataTable = AppGlobals.Connection.Consultar("Select Objeto, TipoObjeto, FechaCaptura, ObjetoSerie, ObjetoFolio from ObjetosCFDs where TipoObjeto in (" & tIn, True)
            ' The progress bar is sized to the row count, and the inner Finally ends it even when
            ' a record throws.
            AppGlobals.Functions.IniciarProgreso(1, True, mRegistros.Rows.Count, Me)
            Try
            Dim mNumero As Integer = 0

            For Each mRegistro As DataRow In mRegistros.Rows
                AppGlobals.Functions.Avanzar()

                Application.DoEvents()
                ' Cleanup runs before the counter increments, so it fires on the 1st, 11th, 21st
                ' record and so on.
                If mNumero Mod 10 = 0 Then AppGlobals.Functions.LimpiarMemoria()
                mNumero += 1

                Dim miArchivo As String = String.Empty
                ' The base name is the displayed type name, a space, then series and folio joined,
                ' so series "A" and folio "15" give "<type> A15". Types outside 1–4 and 6 leave
                ' the name empty.
                Select Case CByte(mRegistro("TipoObjeto"))
                    Case 2, 4, 6
                        miArchivo = mCarpetaDestino & AppGlobals.Variables.MostrarTipoObjeto(CLng(mRegistro("TipoObjeto"))) & " " & CStr(mRegistro("ObjetoSerie")) & CStr(mRegistro("ObjetoFolio"))
                    Case 1, 3
                        miArchivo = mCarpetaDestino & AppGlobals.Variables.MostrarTipoObjeto(CLng(mRegistro("TipoObjeto"))) & " " & CStr(mRegistro("ObjetoSerie")) & CStr(mRegistro("ObjetoFolio"))
                End Select

                ' Types 1 and 3 get no fetch below, so they keep this empty array and the length
                ' check skips them.
                Dim miCFD As Byte() = {}

                'Aquí lo consulto
                Select Case CByte(mRegistro("TipoObjeto"))
                    Case 2
                        ' Records captured on or after FechaReforma2012 are read through
                        ' QueryRepository; older ones come from BlobStore.
                        If CDate(mRegistro("FechaCaptura")) >= AppGlobals.Variables.FechaReforma2012 Then '2012
                            Using mCFDv3 As QueryRepository = New QueryRepository(AppGlobals.Connection)
                                miCFD = mCFDv3.GetEncodedBytes(CLng(mRegistro("Objeto")))
                            End Using
                        Else '2011
                            Using mCFDv2 As BlobStore = New BlobStore(AppGlobals.Connection)
                                miCFD = mCFDv2.GetContent(CLng(mRegistro("Objeto")))
                            End Using
                        End If

                    Case 4
                        Using mNC As DocumentStamper = New DocumentStamper(AppGlobals.Connection)
                            miCFD = mNC.GetStampedXml(CLng(mRegistro("Objeto")))
                        End Using

                    Case 6
                        Using mNC As EmisorComprobante = New EmisorComprobante(AppGlobals.Connection)
                            miCFD = mNC.ObtenerXmlDocumento(CLng(mRegistro("Objeto")))
                        End Using

                End Select

                ' Payloads of 10 bytes or fewer count as missing, so nothing is deleted or written
                ' for them.
                If miCFD.Length > 10 Then
                    Dim mTodoBien As Boolean = True
                    Try
                        ' If any delete fails, the message is shown and this record is skipped,
                        ' but the loop moves on to the next one.
                        If IO.File.Exists(miArchivo & ".zip") Then IO.File.Delete(miArchivo & ".zip")
                        If IO.File.Exists(miArchivo & ".pdf") Then IO.File.Delete(miArchivo & ".pdf")
                        If IO.File.Exists(miArchivo & ".xml") Then IO.File.Delete(miArchivo & ".xml")

                    Catch ex As Exception
                        MsgBox(ex.Message, MsgBoxStyle.Information, "Anterior Excepción ...")
                        mTodoBien = False
                    End Try

                    If mTodoBien Then
                        If mIncluirPDF Or mIncluirXML Then
                            Using mCFD As InvoiceRenderer = New InvoiceRenderer(AppGlobals.Connection, 0)

                                ' The record is registered once here, and both RenderContent calls
                                ' below render from it, each returning a Collection of byte
                                ' arrays.
                                mCFD.AddItem(CLng(mRegistro("Objeto")), CType(CInt(mRegistro("TipoObjeto")), Estructuras.dcTipoObjeto), Nothing)

                                If mIncluirPDF Then
                                    Dim mListaReportes As Collection = mCFD.RenderContent(Estructuras.grTipoContenido.PDF)
                                    Dim mReporte As Integer = 1

                                    ' PDFs are written only when rendering was not cancelled.
                                    If mCFD._cancelled = False Then
                                        mTodoBien = False

                                        For Each mPDF As Byte() In mListaReportes
                                            Dim mNombre As String = miArchivo
                                            ' The suffix appears only with several results: two
                                            ' reports give "name_1.pdf" and "name_2.pdf", while a
                                            ' single one gives "name.pdf".
                                            If mListaReportes.Count > 1 Then mNombre = mNombre & "_" & CStr(mReporte)
                                            mNombre &= ".pdf"
                                            IO.File.WriteAllBytes(mNombre, mPDF)
                                            mReporte += 1
                                        Next
                                    End If
                                End If

                                If mIncluirXML Then
                                    Dim mListaReportes As Collection = mCFD.RenderContent(Estructuras.grTipoContenido.XML)
                                    Dim mReporte As Integer = 1

                                    If mCFD._cancelled = False Then
                                        mTodoBien = False

                                        For Each mXML As Byte() In mListaReportes
                                            Dim mNombre As String = miArchivo
                                            ' Same numbering as the PDFs, so two XML results
                                            ' become "name_1.xml" and "name_2.xml".
                                            If mListaReportes.Count > 1 Then mNombre = mNombre & "_" & CStr(mReporte)
                                            mNombre &= ".xml"
                                            IO.File.WriteAllBytes(mNombre, mXML)
                                            mReporte += 1
                                        Next
                                    End If
                                End If

                            End Using
                        End If

                        ' The raw fetched bytes are written for every record whose deletes
                        ' succeeded, whether or not PDF or XML rendering ran.
                        IO.File.WriteAllBytes(miArchivo & ".zip", miCFD)
                    End If
                End If
            Next

            Finally
            AppGlobals.Functions.TerminarProgreso()
            End Try
        End Using

        Finally
        ' The outer Finally closes the form after success or an exception, which raises
        ' FormClosing and clears Abierto; any exception still propagates after the close.
        Close()
        End Try
    End Sub
End Class
