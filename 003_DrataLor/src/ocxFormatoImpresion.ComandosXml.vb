' Handles the command lists and option boxes of a print-format designer. Handlers select a placed
' object on pnlPagina by key, show or hide it, delete it, or change its fixed-width and repeat
' flags. Most of them stop while the control is locked or busy, then refresh the selection and
' position labels and persist through SaveControlFormat. Export writes the format's images and
' objects from database queries into an indented XML file, with binary content as Base64. Import
' reads that file back in the same element order, replaces this format's rows between one fixed
' command before the deletes and a success or failure command afterwards, and then reloads the
' page with CargarFormato.
Imports System.Xml
Imports DrataLor.Estructuras

Partial Public Class ocxFormatoImpresion
    Inherits System.Windows.Forms.UserControl

#Region "Variables"
    'Formato de Impresion

#End Region

    ''' <summary>
    ''' Only Panel children directly inside the print panel are checked, and only those whose name
    ''' contains a fixed marker are hidden, so other children keep their visibility. When
    ''' clearLastShown is True, UltimoMostrado on the commands object is reset to an empty string.
    ''' </summary>
    Private Sub HidePageControls(ByVal clearLastShown As Boolean)
        'Ocultar todos los objetos de pagina
        For Each pageControl As Control In GetPrintPanel().Controls
            If TypeOf pageControl Is Panel Then
                If pageControl.Name.Contains(ResourceStringDecoder.GetString(1885000872)) Then pageControl.Hide()
            End If
        Next
        If clearLastShown Then GetCommands().UltimoMostrado = String.Empty
    End Sub

    ''' <summary>
    ''' Reacts to a single command list name and ignores all others; it opens label editing with
    ''' True, while OnCommandSelect selects and calls EditLabel with False.
    ''' </summary>
    Private Sub OnEditCommand(ByVal command As ocxListaComando)
        Select Case command.Name
            Case ResourceStringDecoder.GetString(1885015600)
                EditLabel(True)
        End Select
    End Sub

    ''' <summary>
    ''' Deletes the object under key from the database and then rebuilds the whole page rather than
    ''' removing just the one control, so the page always mirrors the stored rows.
    ''' </summary>
    Private Sub DeleteSelectedObject(ByVal command As ocxListaComando, ByVal key As String)
        Dim recordId As Long
        Dim selected As Control
        Select Case command.Name
            Case ResourceStringDecoder.GetString(1885015600)
                If (IsLocked Or IsBusy) Then Exit Sub
                ' Selecting first makes GetSelectedControl return the control under key; the
                ' Nothing check stops the method if no control ends up selected.
                SelectControl(pnlPagina.Controls.Item(key))
                selected = GetSelectedControl()
                If selected Is Nothing Then Exit Sub
                ' The test is against No, and a YesNo box can only return Yes or No, so only Yes
                ' reaches the deletion.
                If MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 2, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, AppUtilities.CurrentUserName) <> MsgBoxResult.No Then
                    ' Both delete statements embed the selected object's Indice between fixed
                    ' fragments, so the two statements always target the same record.
                    recordId = GetFormat(selected).Indice
                    AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1885022177) & recordId & ResourceStringDecoder.GetString(1884949452), False)
                    AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1885022148) & recordId & ResourceStringDecoder.GetString(1885022125), False)
                    ' Reloads with every current page setting, so the deleted object disappears
                    ' and the remaining ones are redrawn from the database.
                    CargarFormato(FormatId, ObjectType, FolioType, PageWidth, PageHeight, GridSpacingX, GridSpacingY)
                End If
        End Select
    End Sub

    Private Sub OnCommandSelect(ByVal command As ocxListaComando, ByVal key As String)
        Select Case command.Name
            Case ResourceStringDecoder.GetString(1885015600)
                ' Same gate as the delete path: nothing is selected while the control is locked or
                ' busy.
                If (IsLocked Or IsBusy) Then Exit Sub
                SelectControl(pnlPagina.Controls.Item(key))
                EditLabel(False)
        End Select
    End Sub

#Region "Menu Organizar"

    ''' <summary>
    ''' Besides locked or busy, this also refuses while a label is being edited, so visibility never
    ''' changes under an open editor.
    ''' </summary>
    Private Sub SetControlVisible(ByVal command As ocxListaComando, ByVal index As Long, ByVal visible As Boolean, ByVal key As String)
        Dim target As Control
        'Comprobar estados
        If (IsLocked Or IsBusy) Then Exit Sub
        If IsEditing Then Exit Sub
        SelectControl(pnlPagina.Controls.Item(key))
        target = GetSelectedControl()

        If target Is Nothing Then Exit Sub
        ' The cell is looked up with the same key as the control, so Cells and pnlPagina.Controls
        ' must share keys; visibility is stored as 1 or 0 rather than a Boolean.
        CType(Cells(key), celFormatoImpresion).Visible = IIf(visible, 1, 0)
        target.Visible = visible
        ' After both flags change, the selection, the position labels and the stored format are
        ' refreshed in that order, so SaveControlFormat sees the new visibility.
        SelectControl(target)
        UpdatePositionLabels(target)
        SaveControlFormat(target)
    End Sub

    ''' <summary>
    ''' Command-list variant of SelectControl; of its arguments only key picks the control, and it
    ''' is ignored while locked or busy.
    ''' </summary>
    Private Sub SelectControl(ByVal command As ocxListaComando, ByVal index As Long, ByVal key As String)
        'Comprobar estados
        If (IsLocked Or IsBusy) Then Exit Sub
        SelectControl(pnlPagina.Controls.Item(key))
    End Sub

    'Funcion que devuelve el comando de un objeto data
    Private Function GetCommandByType(ByVal key As String) As ocxListaComando
        ' An empty key or one missing from Cells returns Nothing before any cell is read.
        If key = String.Empty Then Return Nothing
        If Not Cells.Contains(key) Then Return Nothing

        Dim ind_control As Integer = -1

        ' Maps the cell's TipoValor to a position in CommandLists; for example, a value matching
        ' the third case sets ind_control to 2 and returns CommandLists(2).
        Select Case CType(Cells(key), celFormatoImpresion).TipoValor
            Case ResourceStringDecoder.GetString(1885012641)
                ind_control = 0
            Case ResourceStringDecoder.GetString(1885016326)
                ind_control = 1
            Case ResourceStringDecoder.GetString(1885013818)
                ind_control = 2
            Case ResourceStringDecoder.GetString(1885023974)
                ind_control = 3
            Case ResourceStringDecoder.GetString(1885023943)
                ind_control = 4
            Case ResourceStringDecoder.GetString(1885015311)
                ind_control = 5
            Case ResourceStringDecoder.GetString(1885023914)
                ind_control = 6
        End Select

        Return CommandLists(ind_control)

    End Function
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' Fixed name passed as the first argument to AppUtilities.GetMessage in the delete and import
    ''' prompts.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return ResourceStringDecoder.GetString(1885022141)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Raises GeneralHabilitado with the value it receives.
    ''' </summary>
    Private Sub RaiseGeneralEnabled(ByVal value As Boolean)
        RaiseEvent GeneralHabilitado(value)
    End Sub

    ''' <summary>
    ''' Writes the root element with type attributes, then one element per image, then an objects
    ''' container holding one element per object. ImportFormatFromXml relies on this exact order.
    ''' </summary>
    Private Sub ExportFormatToXml()
        Dim fileName As String = AppUtilities.ShowSaveFileDialog(ResourceStringDecoder.GetString(1885015620), ResourceStringDecoder.GetString(1885022106), ResourceStringDecoder.GetString(1885022069), String.Empty)
        ' An empty name from the dialog ends the export before any file is created.
        If fileName = String.Empty Then Exit Sub

        Dim settings As New XmlWriterSettings()
        settings.Indent = True
        settings.OmitXmlDeclaration = False

        Dim writer As XmlWriter = XmlWriter.Create(fileName, settings)
        writer.WriteStartDocument()
        writer.WriteStartElement(ResourceStringDecoder.GetString(1885022017))
        ' Object type is written as an integer and folio type as a byte; import compares the
        ' object type with the current ObjectType before changing anything.
        writer.WriteAttributeString(ResourceStringDecoder.GetString(1884992537), CStr(CInt(ObjectType)))
        writer.WriteAttributeString(ResourceStringDecoder.GetString(1885022038), CStr(CByte(FolioType)))
        ' Fixed marker attribute; import rejects any file whose root lacks this exact value.
        writer.WriteAttributeString(ResourceStringDecoder.GetString(1884987978), ResourceStringDecoder.GetString(1885021990))

        ' Images are filtered by FormatId and ObjectType. Each row becomes an empty child of the
        ' root holding its binary column as Base64 and its type column as text, and all images
        ' precede the objects container.
        Using images As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885021945) & CStr(FormatId) & ResourceStringDecoder.GetString(1884953144) & CStr(CInt(ObjectType)) & ResourceStringDecoder.GetString(1885021877), True)
            For Each imageRow As DataRow In images.Rows
                writer.WriteStartElement(ResourceStringDecoder.GetString(1885022001))
                writer.WriteAttributeString(ResourceStringDecoder.GetString(1885015141), Convert.ToBase64String(CType(imageRow(ResourceStringDecoder.GetString(1885015141)), Byte())))
                writer.WriteAttributeString(ResourceStringDecoder.GetString(1885022013), CStr(imageRow(ResourceStringDecoder.GetString(1884949261))))
                writer.WriteEndElement()
            Next
        End Using

        ' The objects container opens only after every image, and it is closed at the first
        ' WriteEndElement after the loop, before the root.
        writer.WriteStartElement(ResourceStringDecoder.GetString(1885021960))
        Using objects As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015446) & CStr(FormatId) & ResourceStringDecoder.GetString(1885021763), True)
            For Each objectRow As DataRow In objects.Rows
                Dim objectName As String = CStr(objectRow(ResourceStringDecoder.GetString(1884949251)))
                Dim objectKind As String = ResourceStringDecoder.GetString(1885021974)
                ' elementWritten records that a branch already opened the element and wrote
                ' kind-specific attributes. elementOpen ensures WriteEndElement runs exactly once
                ' per opened element.
                Dim elementWritten As Boolean = False
                Dim elementOpen As Boolean = False

                If objectName.StartsWith(ResourceStringDecoder.GetString(1885015353)) Then
                    ' The id is the part of the name after its first four characters; a name made
                    ' of the prefix followed by 12 gives 12, and Val yields 0 if no digits follow.
                    Dim textId As Long = CLng(Val(CStr(objectRow(ResourceStringDecoder.GetString(1884949251))).Substring(4)))
                    Using texts As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885021782) & CStr(textId), True)
                        If texts.Rows.Count > 0 Then
                            ' The element is named after the object name itself, so that name must
                            ' be a valid XML name for XmlWriter; import later reads it back
                            ' through reader.Name.
                            writer.WriteStartElement(CStr(objectRow(ResourceStringDecoder.GetString(1884949251))))
                            elementOpen = True
                            Dim textRow As DataRow = texts.Rows(0)
                            objectKind = ResourceStringDecoder.GetString(1885021410)
                            writer.WriteAttributeString(ResourceStringDecoder.GetString(1885015141), Convert.ToBase64String(CType(textRow(ResourceStringDecoder.GetString(1885015141)), Byte())))
                            writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021421), CStr(textRow(ResourceStringDecoder.GetString(1884948583))))
                            elementWritten = True
                        Else
                            ' When the linked text row is missing, clearing the name makes both
                            ' the second prefix test and the common block fail, so the object is
                            ' left out of the file entirely.
                            objectName = String.Empty
                        End If
                    End Using
                End If

                If objectName.StartsWith(ResourceStringDecoder.GetString(1885012694)) Then
                    ' Same id extraction as for text objects, but the linked row comes from
                    ' another query, and only its name column is exported.
                    Dim themeId As Long = CLng(Val(CStr(objectRow(ResourceStringDecoder.GetString(1884949251))).Substring(4)))
                    Using themes As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884981487) & CStr(themeId), True)
                        If themes.Rows.Count > 0 Then
                            writer.WriteStartElement(CStr(objectRow(ResourceStringDecoder.GetString(1884949251))))
                            elementOpen = True
                            Dim themeRow As DataRow = themes.Rows(0)
                            objectKind = ResourceStringDecoder.GetString(1885021434)
                            writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021385), CStr(themeRow(ResourceStringDecoder.GetString(1884949251))))
                            elementWritten = True
                        Else
                            objectName = String.Empty
                        End If
                    End Using
                End If

                ' Objects matching neither prefix keep the default kind set above and have their
                ' element opened here; every exported object then gets the kind and the same
                ' layout attributes.
                If objectName.Length > 0 Then
                    If Not elementWritten Then
                        writer.WriteStartElement(CStr(objectRow(ResourceStringDecoder.GetString(1884949251))))
                        elementOpen = True
                    End If
                    ' The kind attribute is what import uses to decide whether to recreate a text
                    ' row, a theme row or only the object row.
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885022013), objectKind)
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885024179), CStr(objectRow(ResourceStringDecoder.GetString(1884948583))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021399), CStr(objectRow(ResourceStringDecoder.GetString(1884949261))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021407), CStr(objectRow(ResourceStringDecoder.GetString(1884950365))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021351), CStr(objectRow(ResourceStringDecoder.GetString(1884948660))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021359), CStr(objectRow(ResourceStringDecoder.GetString(1884948593))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021367), CStr(objectRow(ResourceStringDecoder.GetString(1884952821))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021375), CStr(objectRow(ResourceStringDecoder.GetString(1884952096))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1884984178), CStr(objectRow(ResourceStringDecoder.GetString(1884949425))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1884985972), CStr(objectRow(ResourceStringDecoder.GetString(1884950311))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021319), CStr(objectRow(ResourceStringDecoder.GetString(1884949403))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021327), CStr(objectRow(ResourceStringDecoder.GetString(1884949393))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1884995327), CStr(objectRow(ResourceStringDecoder.GetString(1884957554))))
                    writer.WriteAttributeString(ResourceStringDecoder.GetString(1885021335), CStr(objectRow(ResourceStringDecoder.GetString(1884957648))))
                End If
                ' Closes the element only if one was opened, so a skipped object leaves no
                ' unbalanced tags.
                If elementOpen Then writer.WriteEndElement()
            Next
        End Using

        writer.WriteEndElement()
        writer.WriteEndElement()
        ' Ending the document, flushing and closing write the buffered XML out to the file.
        writer.WriteEndDocument()
        writer.Flush()
        writer.Close()
        writer = Nothing
    End Sub

    Private Sub ImportFormatFromXml()
        Dim fileName As String = AppUtilities.ShowOpenFileDialog(ResourceStringDecoder.GetString(1885015620), ResourceStringDecoder.GetString(1885022106), ResourceStringDecoder.GetString(1885022069), String.Empty)
        If fileName = String.Empty Then Exit Sub

        ' DefaultButton2 makes No the default answer; anything but No continues with the import.
        If MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 4, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, AppUtilities.CurrentUserName) = MsgBoxResult.No Then Exit Sub

        Dim reader As XmlReader = XmlReader.Create(fileName)
        Dim objectKind As String
        Dim objectName As String
        Try
            ' The first Read lands on the XML declaration that export always writes.
            ' IsStartElement below calls MoveToContent, which skips whitespace, so the check runs
            ' on the root element.
            reader.Read()
            reader.Read()
            If reader.IsStartElement() AndAlso reader.Name = ResourceStringDecoder.GetString(1885022017) Then
                ' Not applies to each whole comparison, so a file from another object type or
                ' without the marker shows message 5 and exits before any database change.
                If Not CInt(reader.GetAttribute(ResourceStringDecoder.GetString(1884992537))) = CInt(ObjectType) Or Not reader.GetAttribute(ResourceStringDecoder.GetString(1884987978)) = ResourceStringDecoder.GetString(1885021990) Then
                    MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 5, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                    reader.Close()
                    Exit Sub
                End If

                ' The wait cursor is set only after validation, and every later exit path puts it
                ' back to the default.
                Me.FindForm().Cursor = Cursors.WaitCursor
                ' Fixed command run before the deletes. Its counterparts are the success command
                ' after the reader closes and the failure command in the error paths.
                AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1884954458), False)
                ' Removes the existing images of this format using the same filter fragment as the
                ' export's image query. The next two statements clear other rows keyed only on
                ' FormatId.
                AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1885022541) & CStr(FormatId) & ResourceStringDecoder.GetString(1884953144) & CStr(CInt(ObjectType)), False)
                AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1885022513) & CStr(FormatId), False)
                AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1885022485) & CStr(FormatId), False)

                ' Moves past the root's start tag; IsStartElement then skips whitespace to its
                ' first child.
                reader.Read()
                If reader.IsStartElement() Then
                    If reader.Name = ResourceStringDecoder.GetString(1885022001) Then
                        ' A new row is added and filled with defaults before the explicit fields
                        ' are set, so the file's values override the defaults; Guardar then saves
                        ' it.
                        Using images As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015231), ResourceStringDecoder.GetString(1885021835), True, True)
                            Dim imageRow As DataRow = images.NewRow()
                            images.Rows.Add(imageRow)
                            AppUtilities.Connection.ValoresPredeterminados(images, imageRow)
                            imageRow(ResourceStringDecoder.GetString(1884948637)) = FormatId
                            imageRow(ResourceStringDecoder.GetString(1884949251)) = ObjectType
                            imageRow(ResourceStringDecoder.GetString(1885015141)) = Convert.FromBase64String(reader.GetAttribute(ResourceStringDecoder.GetString(1885015141)))
                            ' Images and texts go into the same table and are told apart by this
                            ' column: 2 for images here, 1 for texts further down.
                            imageRow(ResourceStringDecoder.GetString(1884972686)) = 2
                            imageRow(ResourceStringDecoder.GetString(1884949261)) = CByte(reader.GetAttribute(ResourceStringDecoder.GetString(1885022013)))
                            AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885021835), True)
                        End Using
                        ' Image elements are written empty, and the indented file has a whitespace
                        ' node between siblings, so two Reads reach the next element's name.
                        reader.Read()
                        reader.Read()
                    End If

                    ' Any further image elements are handled in a loop, so every image is read
                    ' before the objects container.
                    Do While reader.Name = ResourceStringDecoder.GetString(1885022001)
                        Using images As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015231), ResourceStringDecoder.GetString(1885021835), True, True)
                            Dim imageRow As DataRow = images.NewRow()
                            images.Rows.Add(imageRow)
                            AppUtilities.Connection.ValoresPredeterminados(images, imageRow)
                            imageRow(ResourceStringDecoder.GetString(1884948637)) = FormatId
                            imageRow(ResourceStringDecoder.GetString(1884949251)) = ObjectType
                            imageRow(ResourceStringDecoder.GetString(1885015141)) = Convert.FromBase64String(reader.GetAttribute(ResourceStringDecoder.GetString(1885015141)))
                            imageRow(ResourceStringDecoder.GetString(1884972686)) = 2
                            imageRow(ResourceStringDecoder.GetString(1884949261)) = CByte(reader.GetAttribute(ResourceStringDecoder.GetString(1885022013)))
                            AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885021835), True)
                        End Using
                        reader.Read()
                        reader.Read()
                    Loop

                    ' After the last image the reader must rest on the objects container; any
                    ' other element shows the error, closes the file, runs the failure command and
                    ' exits.
                    If reader.Name = ResourceStringDecoder.GetString(1885021960) Then
                        ' Each Read moves one node, so whitespace and end tags are skipped by the
                        ' IsStartElement test and only object elements create rows. The first Read
                        ' moves past the container itself.
                        Do While Not reader.EOF
                            reader.Read()
                            If reader.IsStartElement() Then
                                objectName = reader.Name
                                objectKind = reader.GetAttribute(ResourceStringDecoder.GetString(1885022013))
                                ' A text object gets a fresh content row, and its name is rebuilt
                                ' from the prefix and that row's id after Guardar, so the object
                                ' points to the new row rather than to the id in the file.
                                If objectKind = ResourceStringDecoder.GetString(1885021410) Then
                                    Using texts As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885015231), ResourceStringDecoder.GetString(1885021835), True, True)
                                        Dim textRow As DataRow = texts.NewRow()
                                        texts.Rows.Add(textRow)
                                        AppUtilities.Connection.ValoresPredeterminados(texts, textRow)
                                        textRow(ResourceStringDecoder.GetString(1884948637)) = FormatId
                                        textRow(ResourceStringDecoder.GetString(1884949251)) = ObjectType
                                        textRow(ResourceStringDecoder.GetString(1885015141)) = Convert.FromBase64String(reader.GetAttribute(ResourceStringDecoder.GetString(1885015141)))
                                        textRow(ResourceStringDecoder.GetString(1884972686)) = 1
                                        AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885021835), True)
                                        objectName = ResourceStringDecoder.GetString(1885015353) & CStr(textRow(ResourceStringDecoder.GetString(1884948574)))
                                    End Using
                                ElseIf objectKind = ResourceStringDecoder.GetString(1885021434) Then
                                    ' A theme object gets a new row in its own table, with its
                                    ' name column taken from the file, and the object name is
                                    ' rebuilt from the new row's id.
                                    Using themes As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885021755), ResourceStringDecoder.GetString(1885021343), True, True)
                                        Dim themeRow As DataRow = themes.NewRow()
                                        themes.Rows.Add(themeRow)
                                        AppUtilities.Connection.ValoresPredeterminados(themes, themeRow)
                                        themeRow(ResourceStringDecoder.GetString(1884948637)) = FormatId
                                        themeRow(ResourceStringDecoder.GetString(1884949251)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885021385))
                                        AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1885021343), True)
                                        objectName = ResourceStringDecoder.GetString(1885012694) & CStr(themeRow(ResourceStringDecoder.GetString(1884948574)))
                                    End Using
                                End If

                                ' Every object element, whatever its kind, gets an object row. The
                                ' attribute-to-column pairs mirror the export block, so a round
                                ' trip restores the same layout values.
                                Using objects As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1885021853), ResourceStringDecoder.GetString(1884977495), True, True)
                                    Dim objectRow As DataRow = objects.NewRow()
                                    objects.Rows.Add(objectRow)
                                    AppUtilities.Connection.ValoresPredeterminados(objects, objectRow)
                                    objectRow(ResourceStringDecoder.GetString(1884948637)) = FormatId
                                    objectRow(ResourceStringDecoder.GetString(1884949251)) = objectName
                                    objectRow(ResourceStringDecoder.GetString(1884948583)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885024179))
                                    objectRow(ResourceStringDecoder.GetString(1884949261)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885021399))
                                    objectRow(ResourceStringDecoder.GetString(1884950365)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885021407))
                                    objectRow(ResourceStringDecoder.GetString(1884948660)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885021351))
                                    objectRow(ResourceStringDecoder.GetString(1884948593)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885021359))
                                    objectRow(ResourceStringDecoder.GetString(1884952821)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885021367))
                                    objectRow(ResourceStringDecoder.GetString(1884952096)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885021375))
                                    objectRow(ResourceStringDecoder.GetString(1884949425)) = reader.GetAttribute(ResourceStringDecoder.GetString(1884984178))
                                    objectRow(ResourceStringDecoder.GetString(1884950311)) = reader.GetAttribute(ResourceStringDecoder.GetString(1884985972))
                                    objectRow(ResourceStringDecoder.GetString(1884949403)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885021319))
                                    objectRow(ResourceStringDecoder.GetString(1884949393)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885021327))
                                    objectRow(ResourceStringDecoder.GetString(1884957554)) = reader.GetAttribute(ResourceStringDecoder.GetString(1884995327))
                                    objectRow(ResourceStringDecoder.GetString(1884957648)) = reader.GetAttribute(ResourceStringDecoder.GetString(1885021335))
                                    AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1884977495), True)
                                End Using
                            End If
                        Loop
                        reader.Close()
                    Else
                        Me.FindForm().Cursor = Cursors.Default
                        MsgBox(ResourceStringDecoder.GetString(1885021301), MsgBoxStyle.Information)
                        reader.Close()
                        AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1884954431), False)
                        Exit Sub
                    End If
                End If
            Else
                MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 5, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                reader.Close()
                Exit Sub
            End If
        Catch ex As Exception
            ' Any exception after the file is opened resets the cursor, shows the generic message,
            ' closes the reader and runs the failure command, even if it happens before the
            ' deletes.
            Me.FindForm().Cursor = Cursors.Default
            MsgBox(ResourceStringDecoder.GetString(1885021301), MsgBoxStyle.Information)
            reader.Close()
            AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1884954431), False)
            Exit Sub
        End Try

        ' On success, the success command runs, existing page objects are cleared with
        ' BorrarObjetos, the format is reloaded, and Actualizar is raised before the cursor is
        ' reset.
        reader.Close()
        reader = Nothing
        AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1884954418), False)
        BorrarObjetos(True)
        CargarFormato(FormatId, ObjectType, FolioType, PageWidth, PageHeight, GridSpacingX, GridSpacingY)
        RaiseEvent Actualizar()
        Me.FindForm().Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Stores the fixed-width flag as a byte on the selected object's cell. Only labels whose names
    ''' start with one of four prefixes also get their sizing changed, refreshed and saved.
    ''' </summary>
    Private Sub FixedWidthCheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptionFive.CheckedChanged
        If (IsLocked Or IsBusy) Then Exit Sub
        Dim selected As Control = GetSelectedControl()
        If selected Is Nothing Then Exit Sub

        CType(Cells(selected.Name), celFormatoImpresion).AnchoFijo = CByte(IIf(GetFixedWidthOption().Checked, 1, 0))
        Select Case selected.Name.Substring(0, 4)
            Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023996)
                Dim selectedLabel As Label = CType(selected, Label)
                ' When fixed width is on, the label takes its height from a helper label given the
                ' same font, and AutoSize is turned off so its width stays as set.
                If GetFixedWidthOption().Checked Then
                    GetLabelFifteen().Font = selectedLabel.Font
                    GetLabelFifteen().Refresh()
                    selectedLabel.Height = GetLabelFifteen().Height
                End If
                selectedLabel.AutoSize = Not GetFixedWidthOption().Checked
                SelectControl(selected)
                UpdatePositionLabels(selected)
                SaveControlFormat(selected)
        End Select
    End Sub

    ''' <summary>
    ''' Stores the repeat flag as a byte. Only seven name prefixes, including the text and theme
    ''' prefixes used by export, trigger the selection refresh and the save; other objects just keep
    ''' the cell flag.
    ''' </summary>
    Private Sub RepeatCheckChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OptionSix.CheckedChanged
        If (IsLocked Or IsBusy) Then Exit Sub
        Dim selected As Control = GetSelectedControl()
        If selected Is Nothing Then Exit Sub

        CType(Cells(selected.Name), celFormatoImpresion).Repetir = CByte(IIf(GetOptionSix().Checked, 1, 0))
        Select Case selected.Name.Substring(0, 4)
            Case ResourceStringDecoder.GetString(1885016379), ResourceStringDecoder.GetString(1885023873), ResourceStringDecoder.GetString(1885016347), ResourceStringDecoder.GetString(1885023996), ResourceStringDecoder.GetString(1885012694), ResourceStringDecoder.GetString(1885015353), ResourceStringDecoder.GetString(1885023884)
                SelectControl(selected)
                UpdatePositionLabels(selected)
                SaveControlFormat(selected)
        End Select
    End Sub

#Region "Eventos Exportados"
    ''' <summary>
    ''' Signature of Actualizar, which is raised after an import reloads the format.
    ''' </summary>
    Public Delegate Sub ActualizarEventHandler()
    ''' <summary>
    ''' Signature of GeneralHabilitado, which RaiseGeneralEnabled raises with its Boolean argument.
    ''' </summary>
    Public Delegate Sub GeneralHabilitadoEventHandler(ByVal Valor As Boolean)

#End Region

End Class
