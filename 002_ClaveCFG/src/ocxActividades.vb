' Shows a company's activity definitions for one module area, grouped by activity type, and lets
' the user create, open and delete them. Cargar stores the context and, on first load or on
' request, runs LoadActivityTypes and then LoadActivities. The type list is a drag source:
' dropping a type onto the activity list calls CreateActivity, which saves a new TiposObjetos row,
' adds its item and opens it in a form. Forms opened here get UpdateActivityItem as their
' callback, which finds items again by their "Act_" & ID key. Group keys, image keys and item
' names all use the same "Act_" prefix, so these steps depend on each other.
Imports System.Windows.Forms
Imports DrataLor
Imports DrataLor.Estructuras

Public Class ocxActividades

    ''' <summary>
    ''' The fields hold the context from the latest Cargar call, and the later loads, queries and
    ''' opened forms read from them.
    ''' </summary>
    Private companyId As Long
    Private activityType As Estructuras.acTipoActividad
    Private ownerObjectType As Estructuras.dcTipoObjeto
    Private moduleArea As Byte
    Private workflow As Estructuras.flFlujoTrabajo

    ''' <summary>
    ''' Cargado becomes True after the first full load, so later Cargar calls skip reloading unless
    ''' mRecargar is True.
    ''' </summary>
    Public Cargado As Boolean = False

    ''' <summary>
    ''' The context fields are set on every call, even when no reload happens, so creating, deleting
    ''' and opening use the newest company, module, workflow and owner type.
    ''' </summary>
    Public Sub Cargar(ByVal mRecargar As Boolean, ByVal mEmpresa As Int64, ByVal mModulo As Byte, ByVal mFlujoTrabajo As flFlujoTrabajo, ByVal mTipoObjetoPropietario As dcTipoObjeto)
        companyId = mEmpresa
        moduleArea = mModulo
        workflow = mFlujoTrabajo
        ownerObjectType = mTipoObjetoPropietario
        If mRecargar Or Not Cargado Then
            Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, True, Nothing)
            ' Order matters: LoadActivityTypes builds the groups and images that LoadActivities
            ' looks up by key, so reversing these calls would leave items with no group.
            LoadActivityTypes()
            LoadActivities()
            Cargado = True
        End If
    End Sub

    ''' <summary>
    ''' Nombre is the key passed to the Languages calls in this control to fetch its captions and
    ''' messages.
    ''' </summary>
    ReadOnly Property Nombre() As String
        Get
            Return "ocxActividades"
        End Get
    End Property

    Private Sub LoadActivityTypes()

        ' The buttons are only added while the strip is empty, so a reload does not add the
        ' separator and buttons a second time.
        If MainToolStrip.Items.Count = 0 Then
            AddSeparator(MainToolStrip, "strip")
            AddToolStripButton(String.Empty, MainToolStrip, clsIdiomas.Itemstrip_acCrearActividad, 2, "add", String.Empty, 0, AddressOf ToolStripItem_Click, 1)
            AddToolStripButton(String.Empty, MainToolStrip, clsIdiomas.Itemstrip_acEliminarActividad, 3, clsIdiomas.Itemstrip_acEliminarActividad, String.Empty, 0, AddressOf ToolStripItem_Click, 1)
        End If

        GroupLabel.BackColor = Colors.FondoMarco
        GroupLabel.ForeColor = Colors.TextoMarco
        GroupLabel.Text = Languages.MensajePantallaReferencia(Nombre, "", moduleArea, String.Empty)

        ' Every type number from 1 to 100 gets an image key "Act_" & number when
        ' ImagenTipoActividad32 returns an image, so a group key and an image key match for the
        ' same type.
        ActivityImages.Images.Clear()
        For i As Int32 = 1 To 100
            Dim Imagen As Image = Functions.ImagenTipoActividad32(i)
            If Imagen IsNot Nothing Then
                ActivityImages.Images.Add("Act_" & i, Imagen)
            End If
        Next
        TypeListView.LargeImageList = ActivityImages

        ActivitiesListView.LargeImageList = ActivityImages
        ActivitiesListView.Items.Clear()
        ActivitiesListView.Groups.Clear()
        TypeListView.Items.Clear()

        ' Each module area shows its own set of types. Areas 4 and 5 also add groups that have no
        ' draggable type, so that LoadActivities has somewhere to put rows it moves. Any other
        ' area leaves both lists empty.
        Select Case moduleArea
            Case 1
                AddActivityType(8)
                AddActivityType(4)
                AddActivityType(3)
                AddActivityType(2)
                AddActivityType(1)
                AddActivityType(22)
                If Connection.SerieEspecial Then AddActivityType(45)
            Case 2
                AddActivityType(9)
                AddActivityType(38)
            Case 3
                AddActivityType(14)
                AddActivityType(15)
                AddActivityType(16)
                AddActivityType(17)
            Case 4
                AddActivityType(11)
                AddActivityGroup(30)
                AddActivityGroup(31)
            Case 5
                AddActivityType(13)
                AddActivityGroup(32)
        End Select

    End Sub

    ''' <summary>
    ''' AddActivityType adds a group for the type to the activities list and a draggable item to the
    ''' type list. The group's Tag holds the type number, which OpenActivityForm reads later. The
    ''' key check keeps the type list from getting duplicates.
    ''' </summary>
    Private Sub AddActivityType(ByVal e As acTipoActividad)
        ActivitiesListView.Groups.Add("Act_" & CByte(e), Variables.MostrarTipoActividad(e))
        ActivitiesListView.Groups("Act_" & CByte(e)).Tag = CLng(e)
        If Not TypeListView.Items.ContainsKey("Act_" & CByte(e)) Then
            Dim mItem As New ListViewItem
            With mItem
                .Text = Variables.MostrarTipoActividad(e)
                .Tag = CLng(e)
                .ImageKey = "Act_" & CByte(e)
            End With
            TypeListView.Items.Add(mItem)
        End If
    End Sub

    ''' <summary>
    ''' AddActivityGroup only adds a group, with no draggable item, for activities that
    ''' LoadActivities moves into it.
    ''' </summary>
    Private Sub AddActivityGroup(ByVal e As acTipoActividad)
        ActivitiesListView.Groups.Add("Act_" & CByte(e), Variables.MostrarTipoActividad(e))
        ActivitiesListView.Groups("Act_" & CByte(e)).Tag = CLng(e)
    End Sub

    ''' <summary>
    ''' Dispatches toolbar clicks by the clicked item's Name. Create opens a blank form with ID 0,
    ''' and delete works on the selected activity.
    ''' </summary>
    Private Sub ToolStripItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case clsIdiomas.Itemstrip_acCrearActividad
                OpenActivityForm(True)
            Case clsIdiomas.Itemstrip_acEliminarActividad
                DeleteActivity()
        End Select
    End Sub

    ''' <summary>
    ''' Nothing happens when no activity is selected (ItemID gives 0). If the count query finds
    ''' matching Diseno rows, the user gets a different confirmation message for the module area,
    ''' and an unknown area cancels. Otherwise the usual confirmation is asked. Answering No cancels
    ''' before anything is deleted.
    ''' </summary>
    Private Sub DeleteActivity()
        Dim mIndice As Int32
        Dim mID As Int64 = Functions.ItemID(ActivitiesListView)
        If mID = 0 Then Exit Sub

        Dim Borrar As Boolean = True
        Using mRs As DataTable = Connection.Consultar("SELECT COUNT(*) FROM Diseno WHERE TipoObjeto = " & mID & " AND TipoDisenoEncargo = " & 11 & " AND EstadoEncargo = " & 9 & "", True)
            If CLng(mRs.Rows(0)(0)) > 0 Then
                Borrar = False
                Select Case moduleArea

                    Case 1
                        If MsgBox(Languages.MensajePantallaReferencia(Nombre, "606", 2, String.Empty), vbQuestion + vbDefaultButton2 + vbYesNo, "") = vbNo Then Exit Sub

                    Case 2, 4, 5
                        If MsgBox(Languages.MensajePantallaReferencia(Nombre, "606", 4, String.Empty), vbQuestion + vbDefaultButton2 + vbYesNo, "") = vbNo Then Exit Sub

                    Case 3
                        If MsgBox(Languages.MensajePantallaReferencia(Nombre, "606", 5, String.Empty), vbQuestion + vbDefaultButton2 + vbYesNo, "") = vbNo Then Exit Sub

                    Case Else
                        Exit Sub

                End Select
            End If
        End Using

        If Borrar Then
            Select Case moduleArea
                Case 1
                    LastMessageResult = MsgBox(Languages.MensajePantallaReferencia(Nombre, "606", 1, String.Empty), vbQuestion + vbDefaultButton2 + vbYesNo, "")
                Case 2, 4, 5
                    LastMessageResult = MsgBox(Languages.MensajePantallaReferencia(Nombre, "606", 3, String.Empty), vbQuestion + vbDefaultButton2 + vbYesNo, "")
                Case 3
                    LastMessageResult = MsgBox(Languages.MensajePantallaReferencia(Nombre, "606", 6, String.Empty), vbQuestion + vbDefaultButton2 + vbYesNo, "")
            End Select
            If LastMessageResult = vbNo Then Exit Sub
        End If

        ' Dependent TiposObjetosTipoDato rows are deleted before the TiposObjetos row they refer
        ' to.
        Connection.Ejecutar("DELETE FROM TiposObjetosTipoDato WHERE TipoDato = " & mID & "", False)
        Connection.Ejecutar("DELETE FROM TiposObjetos WHERE ID = " & mID & " AND TipoDisenoEncargo = " & 11 & " AND EstadoEncargo = " & 16, False)

        ' The list item at the index given by ObtenerUltimo is removed, and the same index is then
        ' passed to SeleccionarUltimo.
        Functions.ObtenerUltimo(ActivitiesListView, mIndice, False)
        ActivitiesListView.Items(mIndice).Remove()
        Functions.SeleccionarUltimo(ActivitiesListView, mIndice, False, False)
    End Sub

    Private Sub LoadActivities()

        Dim mIndice As Int32
        Dim mWhere As String = String.Empty
        Select Case moduleArea
            Case 1
                mWhere = ""
            Case 2
                mWhere = ""
            Case 3
                mWhere = ""
            Case 4
                mWhere = ""
            Case 5
                mWhere = ""
        End Select

        Using mRs As DataTable = Connection.Consultar("SELECT ID, Nombre, TipoDelObjetoControl, Principal, " & 9 & "" & 22 & "" & CByte(24) & _
                                               "" & 9 & "" & 22 & "" & CByte(19) & _
                                               " FROM TiposObjetos WHERE Empresa = " & companyId & _
                                               " AND TipoObjeto = " & mWhere & _
                                               " AND CampoRelacionado = " & CByte(workflow) & _
                                               " ORDER BY Nombre", True)

            ' The current selection is taken before the rows are added and restored after the
            ' loop.
            Functions.ObtenerUltimo(ActivitiesListView, mIndice, True)

            With mRs
                For Each mRow As System.Data.DataRow In .Rows
                    Dim mItem As New ListViewItem
                    With mItem
                        .Text = mRow("Nombre")
                        ' A Principal value of 1 marks the item with " (*)" after its name.
                        If CByte(mRow("Principal")) = 1 Then
                            .Text &= " (*)"
                        End If
                        ' The group normally matches the control type, but some owner types move
                        ' the item elsewhere. Example: a row with type 11 and owner TicketAtencion
                        ' goes to group "Act_31", while its image stays "Act_11". A type 11 row
                        ' whose owner is neither of the two listed stays in "Act_11".
                        Dim mGrupo As Byte = CByte(mRow("TipoDelObjetoControl"))
                        Dim TipoObjeto As dcTipoObjeto
                        Select Case CByte(mRow("TipoDelObjetoControl"))
                            Case 11
                                If Not mRow.IsNull("TipoObjetoPropietario") Then
                                    TipoObjeto = mRow("TipoObjetoPropietario")
                                Else
                                    TipoObjeto = dcTipoObjeto.Ninguno
                                End If
                                Select Case TipoObjeto
                                    Case dcTipoObjeto.OrdenTrabajo
                                        mGrupo = 30
                                    Case dcTipoObjeto.TicketAtencion
                                        mGrupo = 31
                                End Select
                            Case 13
                                If Not mRow.IsNull("TipoObjetoPropietario") Then
                                    TipoObjeto = mRow("TipoObjetoPropietario")
                                Else
                                    TipoObjeto = dcTipoObjeto.Ninguno
                                End If
                                Select Case TipoObjeto
                                    Case dcTipoObjeto.TicketAtencion
                                        mGrupo = 32
                                End Select
                        End Select
                        .Group = ActivitiesListView.Groups.Item("Act_" & mGrupo)
                        .ImageKey = "Act_" & mRow.Item("TipoDelObjetoControl")
                        .Tag = CLng(mRow.Item("ID"))
                        ' The Name "Act_" & ID is the key UpdateActivityItem uses to find this
                        ' item again.
                        .Name = "Act_" & mRow.Item("ID")
                    End With
                    ActivitiesListView.Items.Add(mItem)
                Next

            End With
            Functions.SeleccionarUltimo(ActivitiesListView, mIndice, False, False)
        End Using
        Functions.LimpiarMemoria()
    End Sub

    Private Sub TypeListView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TypeListView.ItemDrag
        If e.Button = Windows.Forms.MouseButtons.Left Then
            With CType(e.Item, ListViewItem)
                ' The dragged type is carried as text. Example: type 14 is sent as
                ' "*TipoActividad*14".
                activityType = CByte(.Tag)
                TypeListView.DoDragDrop("*TipoActividad*" & CByte(activityType), DragDropEffects.Copy)
            End With
        End If
    End Sub

    Private Sub ActivitiesListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActivitiesListView.DoubleClick
        With OpenActivityForm(False)
        End With
    End Sub

    ''' <summary>
    ''' The marker is stripped and Val parses the rest, so "*TipoActividad*14" calls
    ''' CreateActivity(14).
    ''' </summary>
    Private Sub ActivitiesListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ActivitiesListView.DragDrop
        Dim mTexto As String = e.Data.GetData(DataFormats.Text, True)
        If mTexto IsNot Nothing AndAlso mTexto.Contains("*TipoActividad*") Then
            CreateActivity(CByte(Val(mTexto.Replace("*TipoActividad*", String.Empty))))
        End If
    End Sub

    ''' <summary>
    ''' Only text drags that contain the marker are accepted as copies, so other dragged data shows
    ''' no drop effect.
    ''' </summary>
    Private Sub ActivitiesListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ActivitiesListView.DragEnter
        Dim mTexto As String = e.Data.GetData(DataFormats.Text, True)
        If mTexto Is Nothing OrElse mTexto.Contains("*TipoActividad*") = False Then
            e.Effect = DragDropEffects.None
        Else
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Creates and saves a TiposObjetos row for the dropped type, adds a selected list item for it,
    ''' and opens that item in the activity form marked as new.
    ''' </summary>
    Private Sub CreateActivity(ByVal e As Estructuras.acTipoActividad)
        Dim mRow As DataRow
        Dim mID As Int64
        Dim mText As String = Variables.MostrarTipoActividad(e)

        Using mDt As DataTable = Connection.Consultar("SELECT ID, Empresa, Nombre, TipoDelObjetoControl, Activo, RegistroAuditoria, Principal, CampoRelacionado " & _
                                              "FROM TiposObjetos " & _
                                              "WHERE ID = 0", "TiposObjetos", True, True)

            mRow = mDt.NewRow
            mDt.Rows.Add(mRow)
            ' The defaults are applied first, so the explicit values below overwrite them.
            Connection.ValoresPredeterminados(mDt, mRow)
            mRow.Item("Empresa") = companyId
            mRow.Item("Nombre") = mText
            mRow.Item("TipoDelObjetoControl") = e
            mRow.Item("Activo") = 1
            mRow.Item("RegistroAuditoria") = 1
            mRow.Item("Principal") = 0
            mRow.Item("TipoObjeto") = 1
            mRow.Item("AdmConsumidor") = 1
            mRow.Item("AdmPropietario") = 1
            mRow.Item("AdmMaquina") = 1
            mRow.Item("AdmTrabajo") = 1
            mRow.Item("Restriccion") = 1
            ' VentaConclusionNegativa gets style sheet 2. Every other type gets style sheet 1.
            If e = Estructuras.acTipoActividad.VentaConclusionNegativa Then
                mRow.Item("HojaEstilos") = 2
            Else
                mRow.Item("HojaEstilos") = 1
            End If
            mRow.Item("FlujoTrabajo") = workflow
            Connection.Guardar("TiposObjetos", True)
            ' The ID is read from the row after Guardar, and it becomes the new item's Tag and
            ' Name key.
            mID = CLng(mRow.Item("ID"))
        End Using

        ' The new item is added already selected, because OpenActivityForm(False) below finds the
        ' ID from the selected item.
        ActivitiesListView.Items.Add(New ListViewItem With _
                               {.Text = mText, _
                                .Group = ActivitiesListView.Groups("Act_" & CByte(e)), _
                                .ImageKey = "Act_" & CByte(e), _
                                .Tag = mID, _
                                .Name = "Act_" & mID, _
                                .Selected = True})
        ' The returned form is cast to frmActividad and set up as a new record that refers back to
        ' this control.
        With CType(OpenActivityForm(False), frmActividad)
            .Modificar(1)
            .TotalNuevo = True
            .Actividades = Me
        End With
    End Sub

    ''' <summary>
    ''' A new record uses ID 0. An existing one uses the selected item's ID, and it returns Nothing
    ''' when there is none. The selected item's group Tag decides the form. Example: group "Act_15"
    ''' has Tag 15, so ptActividad opens. Any other group, or no selection, opens ptDiseno.
    ''' </summary>
    Private Function OpenActivityForm(ByVal Nuevo As Boolean) As frmDatos
        Dim mID As Int64
        If Not Nuevo Then
            mID = Functions.ItemID(ActivitiesListView)
            If mID = 0 Then Return Nothing
        Else
            mID = 0
        End If
        If ActivitiesListView.SelectedItems.Count > 0 Then
            Select Case CByte(ActivitiesListView.SelectedItems(0).Group.Tag)
                Case 14, 15, 16, 17
                    Return OpenOrFocusForm(ptActividad, companyId, mID, AddressOf UpdateActivityItem, 0, 0, ownerObjectType, Nothing)
            End Select
        End If
        Return OpenOrFocusForm(ptDiseno, companyId, mID, AddressOf UpdateActivityItem, 0, 0, ownerObjectType, Nothing)
    End Function

    ''' <summary>
    ''' This is the callback given to opened forms. It finds the item by its "Act_" &amp; ID key,
    ''' then updates its text and moves it to the group whose key is in mTag1.
    ''' </summary>
    Friend Sub UpdateActivityItem(ByVal mID As Int64, ByVal mNombre As String, ByVal mNombre2 As String, ByVal mTituloGrid As String, ByVal mEstado As Boolean, ByVal mTag1 As String, ByVal mTag2 As String, ByVal mTag3 As String)
        ActivitiesListView.Items("Act_" & mID).Text = mNombre
        ActivitiesListView.Items("Act_" & mID).Group = ActivitiesListView.Groups(mTag1)
    End Sub

End Class
