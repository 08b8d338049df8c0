Imports DrataLor.Estructuras
Imports System.IO
Imports anmar.SharpMimeTools

Partial Friend NotInheritable Class AttachmentPanel
  Inherits UserControl

#Region " Variables "
#End Region

#Region " Cargar "

  ''' <summary>
  ''' Carga los datos del elemento, extrayendo antes los adjuntos empaquetados
  ''' </summary>
  ''' <param name="IdItem"></param>
  Private Sub LoadItem(ByVal IdItem As Long)
    Dim dtbAdjuntos, dtbContenido, dtbImagen As DataTable
    Dim dtrAdjunto, dtrBloque, dtrNuevo As DataRow
    Dim lviAdjunto, lviDest, lviImagen As ListViewItem
    Dim lngIdEmpaquetado, lngIdAdjunto, lngPos As Long
    Dim msEmpaquetado, msLectura, msImagen As MemoryStream
    Dim bwEmpaquetado, bwImagen As BinaryWriter
    Dim brAdjunto As BinaryReader
    Dim tnef As SharpTnefMessage
    Dim adjunto As SharpAttachment
    Dim celAdjunto As celArchivoAdjunto
    Dim bytBloque, bytDatos, bytImagen As Byte()
    Dim intTam, intPos, intIni, intFin, intDest As Integer
    Dim bytEncontrado As Byte
    Dim mnuCarpeta As ToolStripMenuItem
    Dim wbAux As WebBrowser
    Dim strTexto, strHtml, strSrc, strDestinatarios, strDest, strParte As String
    Dim arrDest, arrPartes As String()
    Dim blnConId As Boolean
    Dim cambioId As ClientChangedHandler
    Dim cambioSeleccion As SelectionChangedEventHandler

    Do
      If lngIdEmpaquetado > 0 Then GetAttachmentList().Items.Clear()
      lngIdEmpaquetado = 0
      Using dtbAdjuntos
        dtbAdjuntos = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943437376) & AttachmentTableName & StringDecoder.GetString(-943695675) & CStr(IdItem), True)
        For Each dtrAdjunto In dtbAdjuntos.Rows
          If CStr(dtrAdjunto(StringDecoder.GetString(-943717029))) <> StringDecoder.GetString(-943437344) Then
            If Not CStr(dtrAdjunto(StringDecoder.GetString(-943717029))).ToLower().Contains(StringDecoder.GetString(-943437816)) Then
              lviAdjunto = New ListViewItem()
              lviAdjunto.Text = CStr(dtrAdjunto(StringDecoder.GetString(-943717029)))
              lviAdjunto.SubItems.Add(Format(CLng(dtrAdjunto(StringDecoder.GetString(-943717850))) / 1024, StringDecoder.GetString(-943704599)) & StringDecoder.GetString(-943437798))
              lviAdjunto.Tag = CLng(dtrAdjunto(StringDecoder.GetString(-943717056)))
              GetAttachmentList().Items.Add(lviAdjunto)
            Else
              lngIdEmpaquetado = CLng(dtrAdjunto(StringDecoder.GetString(-943717056)))
            End If
          End If
        Next
      End Using

      If lngIdEmpaquetado <= 0 Then Exit Do

      'Reconstruir el adjunto empaquetado a partir de sus bloques
      msEmpaquetado = New MemoryStream()
      bwEmpaquetado = New BinaryWriter(msEmpaquetado)
      Using dtbContenido
        dtbContenido = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & ContentTableName & StringDecoder.GetString(-943695675) & CStr(lngIdEmpaquetado) & StringDecoder.GetString(-943708855), True)
        For Each dtrBloque In dtbContenido.Rows
          bytBloque = CType(dtrBloque(StringDecoder.GetString(-943717029)), Byte())
          bwEmpaquetado.Write(bytBloque)
        Next
      End Using
      bwEmpaquetado.Flush()
      bwEmpaquetado.Close()

      msLectura = New MemoryStream(msEmpaquetado.ToArray())
      tnef = New SharpTnefMessage(msLectura)
      tnef.Parse()
      If tnef.Attachments Is Nothing Then Exit Do

      For Each adjunto In tnef.Attachments
        Using dtbAdjunto As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & AttachmentTableName & StringDecoder.GetString(-943695114), StringDecoder.GetString(-943700710), True, True)
          celAdjunto = New celArchivoAdjunto(adjunto.Name, New Byte() {}, grTipoContenido.Adjunto, String.Empty)
          dtrNuevo = dtbAdjunto.NewRow()
          dtbAdjunto.Rows.Add(dtrNuevo)
          AppGlobals.Connection.ValoresPredeterminados(dtbAdjunto, dtrNuevo)
          dtrNuevo(StringDecoder.GetString(-943717296)) = _recordId
          dtrNuevo(StringDecoder.GetString(-943717029)) = celAdjunto.Nombre
          dtrNuevo(StringDecoder.GetString(-943716409)) = celAdjunto.TipoMIME
          dtrNuevo(StringDecoder.GetString(-943717850)) = adjunto.Stream.Length
          AppGlobals.Connection.Guardar(StringDecoder.GetString(-943700710), False)
          lngIdAdjunto = CLng(dtrNuevo(StringDecoder.GetString(-943717056)))

          'Guardar el contenido en bloques
          Using dtbBloques As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & ContentTableName & StringDecoder.GetString(-943695114), StringDecoder.GetString(-943700663), False, True)
            brAdjunto = New BinaryReader(adjunto.Stream, System.Text.Encoding.UTF8)
            For lngPos = 0 To adjunto.Stream.Length - 1 Step 1000000
              If lngPos + 1000000 - 1 <= adjunto.Stream.Length - 1 Then
                intTam = 1000000
              Else
                intTam = CInt(adjunto.Stream.Length - lngPos)
              End If
              bytDatos = New Byte(intTam - 1) {}
              brAdjunto.BaseStream.Position = lngPos
              bytDatos = brAdjunto.ReadBytes(intTam)
              dtrBloque = dtbBloques.NewRow()
              dtbBloques.Rows.Add(dtrBloque)
              AppGlobals.Connection.ValoresPredeterminados(dtbBloques, dtrBloque)
              dtrBloque(StringDecoder.GetString(-943717296)) = lngIdAdjunto
              dtrBloque(StringDecoder.GetString(-943717029)) = bytDatos
              AppGlobals.Connection.Guardar(StringDecoder.GetString(-943700663), False)
            Next
            brAdjunto.Close()
            AppGlobals.Connection.Guardar(StringDecoder.GetString(-943700663), True)
          End Using
          AppGlobals.Connection.Guardar(StringDecoder.GetString(-943700710), True)
        End Using
      Next

      tnef.Close()
      msEmpaquetado.Close()
      msEmpaquetado.Dispose()
      msLectura.Close()
      msLectura.Dispose()

      'Eliminar el adjunto empaquetado ya extraído
      AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943694963) & AttachmentTableName & StringDecoder.GetString(-943703865) & CStr(lngIdEmpaquetado) & StringDecoder.GetString(-943703518), False)
      AppGlobals.Connection.Ejecutar(StringDecoder.GetString(-943694963) & ContentTableName & StringDecoder.GetString(-943694946) & CStr(lngIdEmpaquetado), False)
    Loop

    GetAttachmentPanel().Visible = GetAttachmentList().Items.Count > 0

    Using dtbItem As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & ItemTableName & StringDecoder.GetString(-943703865) & CStr(IdItem), True)
      With dtbItem.Rows(0)
        'Carpeta
        For Each mnuCarpeta In CType(GetToolBar().Items(StringDecoder.GetString(-943468483)), ToolStripDropDownButton).DropDownItems
          If CLng(mnuCarpeta.Tag) = CLng(.Item(StringDecoder.GetString(-943700673))) Then
            SelectedFolderId = CLng(.Item(StringDecoder.GetString(-943700673)))
            CType(GetToolBar().Items(StringDecoder.GetString(-943468483)), ToolStripDropDownButton).Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringDecoder.GetString(-943463574), 4, String.Empty) & StringDecoder.GetString(-943680817) & mnuCarpeta.Text
          End If
        Next

        ItemNumber = CLng(.Item(StringDecoder.GetString(-943703066)))
        ObjectType = CType(CInt(.Item(StringDecoder.GetString(-943716869))), dcTipoObjeto)
        CreatedDate = CDate(.Item(StringDecoder.GetString(-943716328)))
        ItemStatus = CLng(.Item(StringDecoder.GetString(-943716875)))
        GetNumberLabel().Text = AppGlobals.Functions.Formato(.Item(StringDecoder.GetString(-943715989)), tvTipoCampo.FechaHoraLargo, 0, True, False)

        'Empresa
        GetCompanyBox().Tag = CLng(.Item(StringDecoder.GetString(-943717296)))
        OnCompanyChanged(CLng(GetCompanyBox().Tag))

        'Cliente
        Select Case CInt(.Item(StringDecoder.GetString(-943612742)))
          Case 2
            GetFilterInactiveRadio().Checked = True
            GetInactiveClientSelector().IndiceCliente = CLng(.Item(StringDecoder.GetString(-943665329)))
          Case 3
            GetFilterActiveRadio().Checked = True
            GetActiveClientSelector().IndiceCliente = CLng(.Item(StringDecoder.GetString(-943665329)))
          Case Else
            GetFilterAllRadio().Checked = True
        End Select
        ClientIndex = CLng(.Item(StringDecoder.GetString(-943665329)))

        cambioId = IdChangedCallbackEvent
        If cambioId IsNot Nothing Then
          cambioId.Invoke(CLng(GetCompanyBox().Tag))
        End If

        GetTypeLabel().Text = CStr(.Item(StringDecoder.GetString(-943716409)))
        GetCopyBox().Text = CStr(.Item(StringDecoder.GetString(-943714845))).Replace(StringDecoder.GetString(-943678449), StringDecoder.GetString(-943712813)).Replace(StringDecoder.GetString(-943695554), StringDecoder.GetString(-943712813)).Replace(StringDecoder.GetString(-943707007), StringDecoder.GetString(-943712813)).Replace(StringDecoder.GetString(-943717017), String.Empty)
        GetSubjectBox().Text = CStr(.Item(StringDecoder.GetString(-943714839)))

        'Texto y html
        strTexto = CStr(.Item(StringDecoder.GetString(-943714825))).Replace(StringDecoder.GetString(-943700697), String.Empty)
        GetBodyBox().Text = strTexto
        strHtml = CStr(.Item(StringDecoder.GetString(-943715327))).Replace(StringDecoder.GetString(-943700697), String.Empty)

        GetContentEditor().Cargar(CType(0, dcTipoObjeto))
        GetContentEditor().ContenidoBin(1) = CType(.Item(StringDecoder.GetString(-943693839)), Byte())

        If CType(.Item(StringDecoder.GetString(-943693839)), Byte()).Length < 10 Then
          IsRenderingHtml = True

          'Incrustar en el html las imágenes que están entre los adjuntos
          intPos = 0
          Do While intPos <= strHtml.Length - 1
            intIni = strHtml.ToLower().IndexOf(StringDecoder.GetString(-943491856), intPos)
            If intIni <= 0 Then Exit Do
            intFin = strHtml.ToLower().IndexOf(StringDecoder.GetString(-943704985), intIni)
            If intFin > 0 Then
              strSrc = strHtml.Substring(intIni + 4, intFin - intIni - 4).Trim()
              If strSrc.Contains(StringDecoder.GetString(-943450786)) Then
                strSrc = strSrc.Substring(0, strSrc.IndexOf(StringDecoder.GetString(-943450786))).ToLower()
              End If

              bytEncontrado = 0
              For Each lviImagen In GetAttachmentList().Items
                If lviImagen.Text.ToLower() = strSrc.ToLower() Then
                  msImagen = New MemoryStream()
                  bwImagen = New BinaryWriter(msImagen)
                  Using dtbImagen
                    dtbImagen = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & ContentTableName & StringDecoder.GetString(-943695675) & CStr(CLng(lviImagen.Tag)) & StringDecoder.GetString(-943708855), True)
                    For Each dtrBloque In dtbImagen.Rows
                      bytImagen = CType(dtrBloque(StringDecoder.GetString(-943717029)), Byte())
                      bwImagen.Write(bytImagen)
                    Next
                  End Using
                  strSrc = StringDecoder.GetString(-943437803) & Mid(strSrc, InStrRev(strSrc, StringDecoder.GetString(-943624781)) + 1) & StringDecoder.GetString(-943437785) & Convert.ToBase64String(msImagen.ToArray())
                  bytEncontrado = 1
                End If
              Next

              If bytEncontrado = 1 Then
                strHtml = strHtml.Substring(0, intIni) & strSrc & strHtml.Substring(intFin)
                intFin = intIni + strSrc.Length
              End If
              intPos = intFin
            End If
            intPos += 1
          Loop

          wbAux = GetBrowser()
          wbAux.DocumentText = StringDecoder.GetString(-943437772)
          wbAux.Document.OpenNew(True)
          wbAux.Document.Write(strHtml)
          IsRenderingHtml = False
          wbAux = Nothing

          GetBodyBox().Visible = strHtml.Length = 0
          GetContentPanel().Visible = strHtml.Length > 0
          GetContentEditor().Hide()
          GetBrowser().Tag = CByte(IIf(strHtml.Length > 0, 1, 0))
        Else
          GetContentEditor().Show()
          GetBodyBox().Hide()
          GetContentPanel().Hide()
          GetBrowser().Tag = 2
        End If

        GetCopyPanel().Visible = GetCopyBox().Text.Length > 0

        'Destinatarios
        strDestinatarios = CStr(.Item(StringDecoder.GetString(-943717850)))
        blnConId = CStr(.Item(StringDecoder.GetString(-943717850))).IndexOf(StringDecoder.GetString(-943715399)) > 0
        arrDest = New String() {}
        GetSearchBox().Text = String.Empty
        If strDestinatarios.Contains(StringDecoder.GetString(-943695554)) Then
          arrDest = Split(strDestinatarios, StringDecoder.GetString(-943695554))
        End If
        If strDestinatarios.Contains(StringDecoder.GetString(-943717017)) Then
          arrDest = Split(strDestinatarios, StringDecoder.GetString(-943717017))
        End If
        If arrDest.Length = 0 Then
          arrDest = Split(strDestinatarios, StringDecoder.GetString(-943695554))
        End If

        For intDest = 0 To arrDest.Length - 1
          lviDest = New ListViewItem()
          lviDest.SubItems.Add(String.Empty)
          strDest = arrDest(intDest).Replace(StringDecoder.GetString(-943704985), String.Empty)
          arrPartes = New String() {}
          If strDest.Contains(StringDecoder.GetString(-943695554)) Then
            arrPartes = Split(strDest, StringDecoder.GetString(-943695554))
          End If
          If strDest.Contains(StringDecoder.GetString(-943717017)) Then
            arrPartes = Split(strDest, StringDecoder.GetString(-943717017))
          End If
          If arrPartes.Length = 0 Then
            ReDim arrPartes(0)
            arrPartes(0) = strDest
          End If

          Try
            For Each strParte In arrPartes
              strParte = strParte.Trim().Replace(StringDecoder.GetString(-943697939), StringDecoder.GetString(-943695562))
              If strParte.Contains(StringDecoder.GetString(-943695562)) Then
                If strParte.IndexOf(StringDecoder.GetString(-943695562)) - 1 > 1 Then
                  lviDest.Text = strParte.Substring(0, strParte.IndexOf(StringDecoder.GetString(-943695562)) - 1)
                ElseIf strParte.Contains(StringDecoder.GetString(-943695538)) Then
                  lviDest.Text = strParte.Substring(strParte.IndexOf(StringDecoder.GetString(-943695562)) + 1, strParte.IndexOf(StringDecoder.GetString(-943695538)) - strParte.IndexOf(StringDecoder.GetString(-943695562)) - 1)
                Else
                  lviDest.Text = strParte.Substring(strParte.IndexOf(StringDecoder.GetString(-943695562)) + 1)
                End If
                If lviDest.SubItems(1).Text.Length > 0 Then
                  lviDest.SubItems(1).Text &= StringDecoder.GetString(-943678449)
                End If
                If strParte.Contains(StringDecoder.GetString(-943695562)) And strParte.Contains(StringDecoder.GetString(-943695538)) Then
                  lviDest.SubItems(1).Text &= strParte.Substring(strParte.IndexOf(StringDecoder.GetString(-943695562)) + 1, strParte.IndexOf(StringDecoder.GetString(-943695538)) - strParte.IndexOf(StringDecoder.GetString(-943695562)) - 1)
                ElseIf strParte.Contains(StringDecoder.GetString(-943695562)) Then
                  lviDest.SubItems(1).Text &= strParte.Substring(strParte.IndexOf(StringDecoder.GetString(-943695562)) + 1)
                Else
                  lviDest.SubItems(1).Text &= strParte
                End If
              Else
                lviDest.Text = strParte
              End If
            Next

            If blnConId Then
              Try
                lviDest.Tag = CLng(Val(Split(arrDest(intDest), StringDecoder.GetString(-943715399))(1)))
              Catch ex As Exception
              End Try
            End If

            GetRecipientList().Items.Add(lviDest)
          Catch ex As Exception
          End Try
        Next

        If CByte(.Item(StringDecoder.GetString(-943706937))) = 0 Then
          GetReadTimer().Start()
        End If

        cambioSeleccion = SessionEvent
        If cambioSeleccion IsNot Nothing Then
          cambioSeleccion.Invoke(CStr(.Item(StringDecoder.GetString(-943714839))))
        End If
      End With
    End Using
  End Sub

  ''' <summary>
  ''' Carga en memoria el contenido de cada adjunto de la lista
  ''' </summary>
  Private Sub LoadAttachmentContents()
    Dim msAdjunto As MemoryStream
    Dim lviAdjunto As ListViewItem

    For Each lviAdjunto In GetAttachmentList().Items
      msAdjunto = New MemoryStream()
      Dim bwAdjunto As BinaryWriter = New BinaryWriter(msAdjunto)
      Using dtbContenido As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943694094) & ContentTableName & StringDecoder.GetString(-943695675) & CStr(CLng(lviAdjunto.Tag)) & StringDecoder.GetString(-943708855), True)
        For Each dtrBloque As DataRow In dtbContenido.Rows
          Dim bytBloque As Byte()
          bytBloque = CType(dtrBloque(StringDecoder.GetString(-943717029)), Byte())
          bwAdjunto.Write(bytBloque)
        Next
      End Using
      lviAdjunto.SubItems(1).Tag = New celArchivoAdjunto(lviAdjunto.Text, msAdjunto.ToArray(), grTipoContenido.Adjunto, String.Empty)
      bwAdjunto.Close()
      msAdjunto.Close()
    Next
  End Sub

#End Region

  ''' <summary>
  ''' Indica que está en modo edición o no
  ''' </summary>
  ''' <param name="Activar"></param>
  Public Sub SetEditMode(ByVal Activar As Boolean)
    Dim ctr As Control

    ctr = Me
    AppGlobals.Functions.BloquearVentana(ctr, Not Activar)

    IsLocked = Activar

    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943608902), Activar, False)
    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943608887), Not Activar And ItemStatus <> -2, False)
    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943608890), Not Activar And ItemStatus <> -2 And ItemStatus <> -3, False)
    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943608874), Not Activar And ItemStatus <> -2 And ItemStatus <> -3, False)
    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943436078), Activar, False)
    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943468483), Activar, False)
    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943685496), Activar, False)

    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943492957), Not Activar, False)
    AppGlobals.Functions.BotonVisible(GetToolBar(), StringDecoder.GetString(-943657894), Not Activar, False)

    GetContentEditor().MostrarGuardar(Activar)

    GetBodyBox().BorderStyle = BorderStyle.FixedSingle
  End Sub

End Class
