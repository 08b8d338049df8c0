' Shows the records tied to the current RecordId in a list, with each row's id, text and object
' type, loaded by one query. Configure fills the list on first use, or again whenever divulgar is
' True. ExecuteCommand matches command strings to creating an item, editing the selected one,
' running a statement on the selected id, or reloading. NuevoGrupo opens an editor form and hands
' it AddListItem, so the editor can put its saved row back into this list.
Imports DrataLor

Public NotInheritable Class ObjectTypeForm

#Region " Códigos de Operación "

    Public Overrides Sub Configure(ByVal divulgar As Boolean, ByVal nObjeto As Long, ByVal nPadre As Long,
                                    ByVal nSitio As Long, ByVal tObjeto As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(divulgar, nObjeto, nPadre, nSitio, tObjeto)

        ' Or evaluates both sides, and IsLoaded is set only after loading, so later calls without
        ' divulgar keep the current rows.
        If divulgar Or Not Me.IsLoaded Then

            Me.InitializeList()
            Me.CargarDatos()

            Me.IsLoaded = True
        End If

    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal cp As String)

        ' A disposed form ignores every command, so no list or connection work runs on it.
        If Me.IsDisposed Then Exit Sub

        Dim nObjeto As Long

        Select Case cp
            Case StringResolver.Decode(-2072617754)
                Me.NuevoGrupo(True)
            Case StringResolver.Decode(-2072617155)
                Me.NuevoGrupo(False)
            Case StringResolver.Decode(-2072617195)
                nObjeto = Me.GetSelectedItemId(False, False)
                ' Only a positive id goes into the statement; zero or a negative id skips the
                ' call.
                If nObjeto > 0 Then
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072558870) & nObjeto & StringResolver.Decode(-2072618526), False)
                End If
            Case StringResolver.Decode(-2072583286)
                Me.CargarDatos()

        End Select

    End Sub

    Private Sub CargarDatos()

        Me.BeginListUpdate(True)

        Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072552135) & Me.RecordId & StringResolver.Decode(-2072617270), True)
            For Each reg As DataRow In tabla.Rows
                ' Each row gives the item id, its text, and the type number formatted by
                ' MostrarTipoObjeto; the remaining columns are left empty.
                Me.AddListItem(CLng(reg(StringResolver.Decode(-2072614484))), CStr(reg(StringResolver.Decode(-2072614497))), FormManager.Variables.MostrarTipoObjeto(CLng(reg(StringResolver.Decode(-2072623971)))), String.Empty, False,
                                String.Empty, String.Empty, String.Empty)

            Next
        End Using

        Me.EndListUpdate(False)

    End Sub

    Protected Overrides Sub EditSelectedItem()
        Me.NuevoGrupo(False)
    End Sub

    Private Sub NuevoGrupo(ByVal nuevo As Boolean)

        Dim nGrupo As Long = 0

        ' Editing needs the selected item's id; an id of 0 means nothing is selected, so no form
        ' opens.
        If Not nuevo Then
            nGrupo = FormManager.Functions.ItemID(Me.ItemListView)
            If nGrupo = 0 Then Exit Sub
        End If

        ' Group 0 opens the editor for a new group, and AddListItem lets it add the saved group
        ' to this list.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587494), Me.RecordId, nGrupo, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf Me.AddListItem), 0, 0, Me.ObjectType, Nothing)

    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return StringResolver.Decode(-2072615396)
        End Get
    End Property

#End Region


End Class
