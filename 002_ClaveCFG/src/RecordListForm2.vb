' Lists the items that belong to the current RecordId, grouped by a type column, and routes
' commands that create, open, act on or reload those items. Configure fills the list on the first
' call, or whenever IsLoaded is still false, and then sets IsLoaded. LoadList creates a default
' group and one group per returned type, then adds one row per data row. OpenItem opens a detail
' form for a new or selected item and gives it AddListItem so that form can add rows here.
Partial Public NotInheritable Class RecordListForm2
    Inherits BaseForm

#Region "Niveles e Inicio"


    Public Overrides Sub Configure(ByVal primeraVez As Boolean, ByVal nivel1 As Long, ByVal nivel2 As Long, ByVal nivel3 As Long, ByVal tipoObj As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(primeraVez, nivel1, nivel2, nivel3, tipoObj)
        ' Or evaluates both sides; once IsLoaded is set, later non-first calls leave the list as
        ' it is.
        If primeraVez Or Not Me.IsLoaded Then
            Me.InitializeList()
            Me.LoadList()
            Me.IsLoaded = True
        End If
    End Sub

#End Region


    Protected Overrides Sub ExecuteCommand(ByVal tipoOper As String)
        ' A command can arrive after the form has closed, and then nothing runs.
        If Me.IsDisposed Then Return
        Dim idItem As Long
        Select Case tipoOper
            Case Is = StringResolver.Decode(-2072617754)
                Me.OpenItem(True)
            Case Is = StringResolver.Decode(-2072617155)
                Me.OpenItem(False)
            Case Is = StringResolver.Decode(-2072617195)
                ' The statement runs only when an id greater than zero is selected, and the list
                ' is not reloaded afterwards.
                idItem = Me.GetSelectedItemId(False, False)
                If idItem > 0 Then FormManager.Connection.Ejecutar(StringResolver.Decode(-2072606987) & idItem & StringResolver.Decode(-2072618526), False)
            Case Is = StringResolver.Decode(-2072583286)
                Me.LoadList()
        End Select
    End Sub

#Region "Tree"
    Private Sub LoadList()
        Me.BeginListUpdate(True)
        ' The default group is added before the type groups, so rows with an empty type column
        ' still have a group to join.
        Me.ItemListView.Groups.Add(StringResolver.Decode(-2072607040), StringResolver.Decode(-2072608450))
        Dim dr As DataRow
        Using dtTipos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072608480) & Me.RecordId & StringResolver.Decode(-2072608402), True)
            For Each drTipo As DataRow In dtTipos.Rows
                ' The type value serves as both the group key and its header.
                Me.ItemListView.Groups.Add(CStr(drTipo(StringResolver.Decode(-2072614497))), CStr(drTipo(StringResolver.Decode(-2072614497))))
            Next
        End Using
        Using dt As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072608445) & Me.RecordId & StringResolver.Decode(-2072608276), True)
            For Each dr In dt.Rows

                Dim tipo As String = String.Empty
                ' An empty type value puts the row in the default group's key.
                If CStr(dr(StringResolver.Decode(-2072614497))).Length = 0 Then
                    tipo = StringResolver.Decode(-2072607040)
                Else
                    tipo = CStr(dr(StringResolver.Decode(-2072614497)))
                End If

                Dim campo As String = String.Empty
                ' A value of exactly 1000000000 is shown as a fixed label; any other value shows
                ' as its text, so 42 shows as "42".
                If CLng(dr(StringResolver.Decode(-2072617040))) = 1000000000 Then
                    campo = StringResolver.Decode(-2072635768)
                Else
                    campo = CStr(dr(StringResolver.Decode(-2072617040)))
                End If

                ' The second argument is the raw type value, while tipo carries the group key
                ' after the empty-type substitution.
                Me.AddListItem(CLng(dr(StringResolver.Decode(-2072614484))), CStr(dr(StringResolver.Decode(-2072614497))), FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072637288), CInt(dr(StringResolver.Decode(-2072637304)))), FormManager.Functions.Formato(dr(StringResolver.Decode(-2072632286)), DrataLor.Estructuras.tvTipoCampo.Text, 0, True, False), False, tipo, CStr(dr(StringResolver.Decode(-2072623077))), campo)
            Next
        End Using
        Me.EndListUpdate(False)
    End Sub
#End Region

#Region "Botones"
    Protected Overrides Sub EditSelectedItem()
        Me.OpenItem(False)
    End Sub


    Private Sub OpenItem(ByVal Crear As Boolean)
        Dim idItem As Long
        If Crear = False Then
            idItem = FormManager.Functions.ItemID(Me.ItemListView)
            ' Comparing a Long with Nothing tests for 0, so an id of 0 returns without opening a
            ' form.
            If idItem = Nothing Then Return
        Else
            ' Id 0 makes the detail form work on a new item.
            idItem = 0
        End If
        ' AddListItem is passed as the callback the detail form uses to update this list.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072637310), Me.RecordId, idItem, AddressOf Me.AddListItem, 0, 0, Me.ObjectType, Nothing)
    End Sub
#End Region

    Public Overrides ReadOnly Property ScreenName As String
        Get
            Return StringResolver.Decode(-2072614039)
        End Get
    End Property

End Class
