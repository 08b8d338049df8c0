''' <summary>
''' Sends a stored document by e-mail on a background worker, then records the outcome on an
''' optional workflow line. QueueSend waits until the worker is idle, builds a SendJob and hands it
''' to the worker. The SendJob constructor opens its own connection and starts the progress display.
''' SendDocument runs off the UI thread: it gathers the document data, the template text, the
''' attachments and the recipients, then calls the shared mail routine. The job reports back only
''' through the owner's error text and address arrays, which the completion handler reads before
''' disposing the workflow line, the job and the worker.
''' </summary>
Public NotInheritable Class DocumentSender

   ''' <summary>
   ''' The job most recently queued; it is replaced on each QueueSend and disposed by the completion
   ''' handler.
   ''' </summary>
   Private objTrabajo As SendJob
   ''' <summary>
   ''' Built per job from the caller's line and Nothing when the caller passes none, in which case
   ''' no activity or user notice is produced.
   ''' </summary>
   Private clsLineaFT As DrataLor.clsLineaFlujoTrabajo

   ''' <summary>
   ''' Written by the job on the worker thread and read by the completion handler. It is reset
   ''' before each job so an earlier message is not reported again.
   ''' </summary>
   Private sMensajeError As String = String.Empty
   ''' <summary>
   ''' Both arrays have slots 0 to 2, matching the three recipient columns. SendDocument writes a
   ''' slot only when the matching primary address is non-empty, and the success path passes both
   ''' arrays to the workflow activity.
   ''' </summary>
   Private sCorreosAlternos(2) As String
   Private sCorreosDestino(2) As String
   Private bMostrarAvisos As Boolean

   Private WithEvents bgwEnvio As New System.ComponentModel.BackgroundWorker

   Private Sub bgwEnvio_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwEnvio.DoWork
      ' Runs on a thread-pool thread. The Boolean from SendDocument becomes e.Result, which the
      ' completion handler reads back with CBool.
      e.Result = DirectCast(e.Argument, SendJob).SendDocument()
   End Sub

   Private Sub bgwEnvio_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwEnvio.RunWorkerCompleted
      ' An exception raised in DoWork is reported in e.Error and treated as a failure, so the
      ' disposal below still runs.
      If e.Error Is Nothing AndAlso CBool(e.Result) Then
         ' When SinProceso is set there is no process to record against, so no activity is created
         ' even though the mail was sent.
         If Not Me.clsLineaFT Is Nothing AndAlso Not Me.clsLineaFT.SinProceso Then
            Me.clsLineaFT.GenerarActividadCorreoCFD(Me.sCorreosAlternos, Me.sCorreosDestino)
         End If
      Else
         ' A failure that leaves no message ends quietly, with no box or notice. Examples are a
         ' document or client not set to send, or a mail routine that did not answer OK.
         If Me.sMensajeError.Length > 0 Then
            ' The box depends on the caller's notice setting; the user notice below does not.
            If Me.bMostrarAvisos Then MsgBox(Me.sMensajeError, MsgBoxStyle.Information, "Generar archivos de correo")

            If Not Me.clsLineaFT Is Nothing AndAlso Not Me.clsLineaFT.SinProceso Then
               Me.clsLineaFT.GenerarAvisoUsuarioActual(Me.sMensajeError)
            End If
         End If
      End If

      ' Cleanup runs on both paths. The job's Dispose checks its own flag, so it does nothing more
      ' if the connection's Finalizar event already released the job.
      If Not Me.clsLineaFT Is Nothing Then Me.clsLineaFT.Dispose()
      Me.clsLineaFT = Nothing

      Me.objTrabajo.Dispose()

      Me.bgwEnvio.Dispose()
   End Sub

   ''' <summary>
   ''' nIndice is the document key used in every query of the job. bDescargaManualArchivos lets the
   ''' send bypass the document and client send switches.
   ''' </summary>
   Friend Sub QueueSend(ByVal nIndice As Long, ByVal dcTipoObjeto As DrataLor.Estructuras.dcTipoObjeto, _
                        ByVal nMostrarAvisos As Boolean, ByVal bDescargaManualArchivos As Boolean, _
                        ByVal nProcesoDescargaManualArchivos As Long, _
                        ByVal clsSubLineaFTUsuario As DrataLor.clsLineaFlujoTrabajo)

      Me.bMostrarAvisos = nMostrarAvisos

      ' Waits, checking once a second until the worker is idle, so each instance runs one job at
      ' a time and objTrabajo always refers to the running job. Messages are pumped while waiting,
      ' so a completion posted to this thread can run and clear the busy flag.
      Do
         If Not Me.bgwEnvio.IsBusy Then
            Me.sMensajeError = String.Empty

            If Not clsSubLineaFTUsuario Is Nothing Then
               ' A new line is opened on the shared connection from the caller's process index,
               ' because this object is disposed when the job completes.
               Me.clsLineaFT = New DrataLor.clsLineaFlujoTrabajo(clsSubLineaFTUsuario.IndiceProcesoLineaFlujoTrabajo, _
                                                                 AppGlobals.Connection)
            End If

            ' The constructor connects and starts the progress display. If the connection fails,
            ' the job is already released and SendDocument returns False with message 38.
            Me.objTrabajo = New SendJob(nIndice, dcTipoObjeto, bDescargaManualArchivos, Me, nProcesoDescargaManualArchivos)
            Me.bgwEnvio.RunWorkerAsync(Me.objTrabajo)
            Exit Do
         Else
            Application.DoEvents()
            Threading.Thread.Sleep(1000)
         End If
      Loop
   End Sub

   ''' <summary>
   ''' Holds one document send. The constructor opens the connection, SendDocument does the work,
   ''' and Dispose releases it. Dispose can be reached from the constructor, from the connection's
   ''' Finalizar event or from the owner's completion handler.
   ''' </summary>
   Private NotInheritable Class SendJob : Implements IDisposable

      Private nIndice As Long
      Private dcTipo As DrataLor.Estructuras.dcTipoObjeto
      Private bDescargaManual As Boolean = False
      ''' <summary>
      ''' Back-reference to the owner; the nested class writes the owner's private error text and
      ''' address arrays directly.
      ''' </summary>
      Private objEnvio As DocumentSender
      Private nProcesoDescarga As Long
      Private objELDETOR As DrataLor.clsConexion
      ''' <summary>
      ''' Set once resources are released. SendDocument checks it first, and ReleaseResources uses
      ''' it so the release runs once.
      ''' </summary>
      Private bLiberado As Boolean = False

      Sub New(ByVal nIndice As Long, ByVal dcTipoObjeto As DrataLor.Estructuras.dcTipoObjeto, _
              ByVal bDescargaManualArchivos As Boolean, ByVal objConstruirArchivos As DocumentSender, _
              ByVal nProcesoDescargaManualArchivos As Long)

         Me.nIndice = nIndice
         Me.nProcesoDescarga = nProcesoDescargaManualArchivos
         Me.objEnvio = objConstruirArchivos
         Me.dcTipo = dcTipoObjeto
         Me.bDescargaManual = bDescargaManualArchivos

         Me.objELDETOR = New DrataLor.clsConexion(My.Application.Info, False, AppGlobals.UserMessageText, AppGlobals.ProcessMessageText, AppGlobals.ReportTitleText)

         Me.objELDETOR.Iniciar(StringDecoder.GetString(-943712852), "Generar archivos de correo")

         ' Only a return value of 3 counts as connected. Any other value releases the job at once
         ' and skips the progress start below.
         If Me.objELDETOR.Conectar(False, False) = 3 Then
            ' Subscribed only after a successful connection and removed again in ReleaseResources.
            AddHandler Me.objELDETOR.Finalizar, AddressOf Me.OnConnectionFinished
            Me.objELDETOR.Seguridad(LicenseManager.LicenseNumber, LicenseManager.LicenseEdition)

         Else
            Me.Dispose()
            Exit Sub

         End If

         AppGlobals.StartProgress()

         AppGlobals.SetProgressText("Iniciar proceso Generar archivos")
      End Sub

      Sub OnConnectionFinished(ByVal objConexion As DrataLor.clsConexion)
         Try
            ' Errors while disconnecting are swallowed so the release below still runs.
            objConexion.Desconectar()
         Catch
         End Try

         Me.Dispose()
      End Sub

      Function SendDocument() As Boolean

         ' This is the path taken after a failed connection in the constructor, or after a
         ' Finalizar event that fired before the worker ran.
         If Me.bLiberado Then
            Me.objEnvio.sMensajeError = AppGlobals.Variables.MostrarSistema("Descargar archivos", 38)
            Return False
         End If

         Dim nIndiceFolio As Long
         Dim bAdjuntarXml As Boolean

         Dim stcEmpresa As DrataLor.Estructuras.celEmpresa = Nothing
         Dim stcCliente As DrataLor.Estructuras.celCliente = Nothing

         Dim sUsuario As String = String.Empty
         Dim sUsuarioModificacion As String = String.Empty
         Dim sTipoDocumento As String = String.Empty

         Dim dFecha As Date = Nothing
         Dim bDocumentoEspecial As Boolean = False

         Dim sFecha As String = String.Empty

         Dim nIndiceCliente As Long
         Dim nIndiceEmpresa As Long
         Dim sFolio As String

         Dim eTipoFolio As DrataLor.Estructuras.dcTipoFolio
         Dim nIndiceCuentaCorreo As Long
         Dim bImagenes As Boolean
         Dim bArchivoZip As Boolean
         Dim bFormatoHTML As Boolean
         Dim sAsunto As String
         Dim sMensajeTexto As String
         Dim sMensajeHTML As String

         Me.objELDETOR.AplicarIdiomaLocal()

         ' Uses the first row of the document record, found by appending the numeric key to the
         ' query. An empty result throws at Rows(0), and the completion handler receives that as
         ' e.Error.
         Using objFolio As DataTable = Me.objELDETOR.Consultar(StringDecoder.GetString(-943694678) & CStr(Me.nIndice), True)
            With objFolio.Rows(0)
               dFecha = CDate(.Item("dFecha"))
               nIndiceFolio = CLng(.Item("nIndiceProceso"))
               nIndiceCliente = CLng(.Item("nIndiceCliente"))
               nIndiceEmpresa = CLng(.Item("nIndiceEmpresa"))
               ' The folio text used in the template and in file names is the two columns joined
               ' without a separator.
               sFolio = CStr(.Item(StringDecoder.GetString(-943715989))) & CStr(.Item(StringDecoder.GetString(-943715995)))

               sUsuario = AppGlobals.Variables.MostrarNombreUsuario(Me.objELDETOR, CLng(.Item("nIndiceUsuarioCreador")))
               ' The modifying user is found in two steps: first the index of the vendor
               ' configured as the document creator for this object type, then that user's name.
               sUsuarioModificacion = AppGlobals.Variables.MostrarNombreUsuario(Me.objELDETOR, AppGlobals.Variables.MostrarIndiceVendedorCreadorDocumento(Me.objELDETOR, Me.nIndice, CType(.Item("nIndiceTipoObjeto"), DrataLor.Estructuras.dcTipoObjeto), DrataLor.Estructuras.acConfiguracionActividad.VendedorCreadorDocumento))
               sTipoDocumento = AppGlobals.Variables.MostrarTipoObjeto(CLng(.Item("nIndiceTipoObjeto")))
               sFecha = AppGlobals.Functions.Formato(.Item(StringDecoder.GetString(-943715327)), DrataLor.Estructuras.tvTipoCampo.Fecha, 2, True, False)

               ' The special flag is set only for object type 204 when this column exceeds 1. It
               ' enables an extra send check below. And evaluates both sides.
               If CInt(.Item(StringDecoder.GetString(-943715924))) > 1 And CInt(.Item("nIndiceTipoObjeto")) = 204 Then
                  bDocumentoEspecial = True
               End If
            End With
         End Using

         AppGlobals.Variables.MostrarDatosEmpresa(Me.objELDETOR, stcEmpresa, nIndiceEmpresa, False)
         AppGlobals.Variables.MostrarDatosCliente(Me.objELDETOR, stcCliente, nIndiceCliente, False, nIndiceEmpresa, 0)

         ' Five KEY=value substitutions for the mail template. For example, PROCESO=A100 when the
         ' two folio columns hold A and 100.
         Dim sCampos As String() = New String(4) {"USUARIO=" & sUsuario, _
                                                  "USUARIO_MODIFICACION=" & sUsuarioModificacion, _
                                                  "PROCESO=" & sFolio, _
                                                  "TIPO_DOCUMENTO=" & sTipoDocumento, _
                                                  "FECHA=" & sFecha}

         Using objArchivos As DataTable = Me.objELDETOR.Consultar("SELECT * FROM acFoliosArchivos WHERE nIndiceFolio=" & CStr(nIndiceFolio), True)
            With objArchivos.Rows(0)
               ' The four checks that follow stop the send without an error text, and each is
               ' bypassed for a manual download.
               If CByte(.Item(StringDecoder.GetString(-943715327))) = 0 And Not Me.bDescargaManual Then
                  Return False
               End If

               If CByte(.Item(StringDecoder.GetString(-943693843))) = 0 And bDocumentoEspecial And Not Me.bDescargaManual Then
                  Return False
               End If

               If stcCliente.EnviarDocumento = 0 And Not Me.bDescargaManual Then
                  Return False
               End If

               If stcCliente.TieneCorreoCFD = 0 And Not Me.bDescargaManual Then
                  Return False
               End If

               ' A zero mail account stops even a manual download. It is the only check here that
               ' sets a message.
               If CLng(.Item(StringDecoder.GetString(-943693849))) = 0 Then
                  Me.objEnvio.sMensajeError = AppGlobals.Variables.MostrarSistema("Descargar archivos", 21)
                  Return False
               End If

               eTipoFolio = CType(.Item(StringDecoder.GetString(-943714825)), DrataLor.Estructuras.dcTipoFolio)
               nIndiceCuentaCorreo = CLng(.Item(StringDecoder.GetString(-943693849)))

               Select Case eTipoFolio
                  ' For these three types the attach-XML setting comes from the folio row.
                  Case DrataLor.Estructuras.dcTipoFolio.CFD, DrataLor.Estructuras.dcTipoFolio.CFDI, DrataLor.Estructuras.dcTipoFolio.NóminaElectrónica
                     bAdjuntarXml = CByte(.Item(StringDecoder.GetString(-943715301))) = 1
                  Case DrataLor.Estructuras.dcTipoFolio.Impreso, DrataLor.Estructuras.dcTipoFolio.CBB
                     bAdjuntarXml = False
               End Select

               bImagenes = CByte(.Item(StringDecoder.GetString(-943706937))) = 1
               bArchivoZip = CByte(.Item(StringDecoder.GetString(-943716328))) = 1
               ' Mail is sent in HTML format for every document.
               bFormatoHTML = True

               sAsunto = CStr(.Item(StringDecoder.GetString(-943693839)))

               ' The mail-text template is loaded and its message body is set from the bContenido
               ' blob of the same folio row. The substitutions are then applied before the text
               ' and HTML versions are read.
               Using objHTML As New DrataLor.ocxHTML
                  With objHTML
                     .Cargar(DrataLor.Estructuras.dcTipoObjeto.caTextoCorreo)
                     .ContenidoBin(DrataLor.Estructuras.hcTipoContenidoHTML.Mensaje) = objArchivos.Rows(0).Item("bContenido")
                     .CampoSustituir = sCampos

                     sMensajeTexto = .MensajeTexto
                     sMensajeHTML = .MensajeHTML
                  End With
               End Using
            End With
         End Using

         ' Base name for every attachment: the object type name, an underscore, then the folio
         ' text.
         Dim ObjetoELDETOR As String = AppGlobals.Variables.MostrarTipoObjeto(Me.dcTipo) & "_" & sFolio

         Dim colAdjuntos As New Collection

         Select Case eTipoFolio

            Case DrataLor.Estructuras.dcTipoFolio.CFD
               ' Only this type consults bAdjuntarXml. A manual download attaches the XML even
               ' when the setting is off.
               If bAdjuntarXml Or Me.bDescargaManual Then

                  ' Documents dated on or after the reform date take their XML from
                  ' QueryRepository; older ones take it from BlobStore.
                  If dFecha >= AppGlobals.Variables.FechaReforma2012 Then
                     Using objConsulta As New QueryRepository(Me.objELDETOR)
                        colAdjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(ObjetoELDETOR & ".xml", objConsulta.GetEncodedBytes(Me.nIndice), DrataLor.Estructuras.grTipoContenido.XML, String.Empty))
                     End Using
                  Else
                     Using objContenido As New BlobStore(Me.objELDETOR)
                        colAdjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(ObjetoELDETOR & ".xml", objContenido.GetContent(Me.nIndice), DrataLor.Estructuras.grTipoContenido.XML, String.Empty))
                     End Using
                  End If
               End If

            ' CFDI and payroll documents attach their XML without consulting bAdjuntarXml. Impreso
            ' and CBB attach no XML.
            Case DrataLor.Estructuras.dcTipoFolio.CFDI
               Using objTimbre As New DocumentStamper(Me.objELDETOR)
                  colAdjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(ObjetoELDETOR & ".xml", objTimbre.GetStampedXml(Me.nIndice), DrataLor.Estructuras.grTipoContenido.XML, String.Empty))
               End Using

            Case DrataLor.Estructuras.dcTipoFolio.NóminaElectrónica
               Using objEmisor As New EmisorComprobante(Me.objELDETOR)
                  colAdjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(ObjetoELDETOR & ".xml", objEmisor.ObtenerXmlDocumento(Me.nIndice), DrataLor.Estructuras.grTipoContenido.XML, String.Empty))
               End Using
         End Select

         ' One renderer serves both the image output and the file output. Its cancel flag is
         ' checked per item and once more after both loops.
         If bImagenes Or bArchivoZip Then
            Using objRender As New InvoiceRenderer(Me.objELDETOR, Me.nProcesoDescarga)
               objRender.AddItem(Me.nIndice, Me.dcTipo, Nothing)

               If bImagenes Then
                  Dim nConsecutivo As Integer = 1
                  ' Each rendered page becomes a JPG attachment numbered from 1. The counter
                  ' advances even when a page is skipped, so numbers keep page order.
                  For Each bImagen As Byte() In objRender.RenderContent(DrataLor.Estructuras.grTipoContenido.JPG)

                     Dim sArchivo As String = ObjetoELDETOR

                     sArchivo &= StringDecoder.GetString(-943694319) & nConsecutivo
                     sArchivo &= StringDecoder.GetString(-943694332)

                     If Not objRender._cancelled Then
                        colAdjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(sArchivo, bImagen, DrataLor.Estructuras.grTipoContenido.JPG, String.Empty))
                     End If
                     nConsecutivo = nConsecutivo + 1
                  Next
               End If

               If bArchivoZip Then
                  Dim colArchivos As Collection = objRender.RenderContent(DrataLor.Estructuras.grTipoContenido.ARCHIVO)
                  Dim nParte As Integer = 1
                  For Each bArchivo As Byte() In colArchivos

                     Dim sArchivo As String = ObjetoELDETOR
                     ' A part number is added only when more than one file is produced, so a
                     ' single file keeps the bare base name.
                     If colArchivos.Count > 1 Then
                        sArchivo &= StringDecoder.GetString(-943694319) & nParte
                     End If

                     sArchivo &= StringDecoder.GetString(-943694294)

                     If Not objRender._cancelled Then
                        colAdjuntos.Add(New DrataLor.Estructuras.celArchivoAdjunto(sArchivo, bArchivo, DrataLor.Estructuras.grTipoContenido.ARCHIVO, String.Empty))
                     End If

                     nParte = nParte + 1
                  Next
               End If

               ' Cancellation discards every attachment built so far, including the XML, and
               ' reports message 19.
               If objRender._cancelled Then
                  Me.objEnvio.sMensajeError = AppGlobals.Variables.MostrarSistema("Descargar archivos", 19)
                  LiberarAdjuntos(colAdjuntos)
                  Return False
               End If
            End Using
         End If

         Using objCorreos As DataTable = Me.objELDETOR.Consultar("SELECT * FROM adClientesCorreos " & _
                                                            "WHERE nIndiceCliente=" & CStr(nIndiceCliente), True)
            With objCorreos.Rows(0)

               ' Addresses are stored encoded and decoded one column at a time. Indexes 0 to 2
               ' line up with the owner's address arrays.
               Dim sDestinatarios As String() = New String(2) {LicenseManager.DecodeCipherText(CStr(.Item("Correo"))), _
                                                               LicenseManager.DecodeCipherText(CStr(.Item("Correo2"))), _
                                                               LicenseManager.DecodeCipherText(CStr(.Item("Correo3")))}

               ' Only slot 0 has its own alternate column. Slots 1 and 2 reuse the primary
               ' columns.
               Dim sDestinatariosAlternos As String() = New String(2) {LicenseManager.DecodeCipherText(CStr(.Item("Correo4"))), _
                                                                       LicenseManager.DecodeCipherText(CStr(.Item("Correo2"))), _
                                                                       LicenseManager.DecodeCipherText(CStr(.Item("Correo3")))}

               Dim bHayCorreo As Byte = 0
               Dim nCorreo As Integer = 0
               Do
                  ' The owner's arrays are written before the fallback below. With Correo a@x and
                  ' an empty Correo4, the owner keeps an empty alternate in slot 0, while the
                  ' lists passed to the mail routine carry a@x in both.
                  If sDestinatarios(nCorreo).Length > 0 Then
                     bHayCorreo = 1
                     Me.objEnvio.sCorreosDestino(nCorreo) = sDestinatarios(nCorreo)
                     Me.objEnvio.sCorreosAlternos(nCorreo) = sDestinatariosAlternos(nCorreo)
                  End If
                  If sDestinatariosAlternos(nCorreo).Length = 0 Then sDestinatariosAlternos(nCorreo) = sDestinatarios(nCorreo)
                  nCorreo = nCorreo + 1
               Loop While nCorreo <= 2

               If bHayCorreo = 1 Then
                  ' Any reply other than the exact string OK counts as a failure, with no message
                  ' set.
                  If AppGlobals.Functions.EnviarCorreoUnico(nIndiceEmpresa, nIndiceCuentaCorreo, sDestinatarios, sDestinatariosAlternos, _
                                                            sAsunto, sMensajeTexto, sMensajeHTML, Me.objELDETOR, True, False, _
                                                            bFormatoHTML, colAdjuntos, False, String.Empty) <> "OK" Then
                     LiberarAdjuntos(colAdjuntos)
                     Return False
                  End If
               Else
                  ' All three primary addresses are empty, so message 38 is reported and the
                  ' attachments are released.
                  Me.objEnvio.sMensajeError = AppGlobals.Variables.MostrarSistema("Descargar archivos", 38)
                  LiberarAdjuntos(colAdjuntos)
                  Return False
               End If
            End With
         End Using

         ' The Collection is 1-based. Disposing and removing the item at Count empties it from the
         ' end, without shifting the items still to be visited.
         Do While colAdjuntos.Count > 0
            CType(colAdjuntos(colAdjuntos.Count), DrataLor.Estructuras.celArchivoAdjunto).Dispose()
            colAdjuntos.Remove(colAdjuntos.Count)
         Loop

         colAdjuntos.Clear()

         Return True
      End Function

      ''' <summary>
      ''' Same reverse disposal as the success path, used on each failure exit after attachments may
      ''' have been added.
      ''' </summary>
      Private Shared Sub LiberarAdjuntos(ByVal colAdjuntos As Collection)
         Do While colAdjuntos.Count > 0
            CType(colAdjuntos(colAdjuntos.Count), DrataLor.Estructuras.celArchivoAdjunto).Dispose()
            colAdjuntos.Remove(colAdjuntos.Count)
         Loop
      End Sub

      ''' <summary>
      ''' Unsubscribes, disposes the connection and ends the progress display on the first call
      ''' only. Later calls just leave the flag set.
      ''' </summary>
      Protected Sub ReleaseResources(ByVal disposing As Boolean)

         If Not Me.bLiberado Then
            If Not Me.bLiberado Then
               RemoveHandler Me.objELDETOR.Finalizar, AddressOf Me.OnConnectionFinished
               Me.objELDETOR.Dispose()
               AppGlobals.EndProgress()
            End If
         End If

         Me.bLiberado = True
      End Sub

      ''' <summary>
      ''' Called from the constructor, from OnConnectionFinished and from the owner's completion
      ''' handler. Repeated calls are harmless because ReleaseResources checks bLiberado.
      ''' </summary>
      Public Sub Dispose() Implements IDisposable.Dispose
         ReleaseResources(True)
         GC.SuppressFinalize(Me)
      End Sub

   End Class

End Class
