' Lists the items of the record in RecordId, limited to the object type received as parametro,
' with commands for new, edit, a statement on the selected item, and reload. Configure stores the
' type first. Both the query in CargarLista and the form opened by AbrirForma then use it.
Imports DrataLor.Estructuras

Public NotInheritable Class ObjectTypeForm4

	Private tipoObjetoLista As dcTipoObjeto

#Region "Subrutinas del constructor del objeto"

	Public Overrides Sub Configure(ByVal esNuevo As Boolean, ByVal idObjeto As Long, ByVal parametro As Long, ByVal formaHandle As Long, ByVal tipoObj As dcTipoObjeto)

		MyBase.Configure(esNuevo, idObjeto, parametro, formaHandle, tipoObj)

		' Set on every Configure, before CargarLista reads it. parametro must fit in an Integer,
		' or CInt throws OverflowException. A type change on a form that is already loaded does
		' not show in the list until the reload command runs.
		tipoObjetoLista = CType(CInt(parametro), dcTipoObjeto)

		If esNuevo Or Not IsLoaded Then
			' Inicializa los misceláneos que son globales a todos los objetos de este tipo
			InitializeList()
			CargarLista()
			IsLoaded = True
		End If
	End Sub

	Protected Overrides Sub ExecuteCommand(ByVal opcion As String)

		If Me.IsDisposed Then
			Exit Sub
		End If

		Dim siguiente As Long

		' Revisa cuál opción fué la que disparó el evento
		Select Case opcion
			Case StringResolver.Decode(-2072617754)
				AbrirForma(True)

			Case StringResolver.Decode(-2072617155)
				AbrirForma(False)

			Case StringResolver.Decode(-2072617195)
				' Pide confirmación
				siguiente = GetSelectedItemId(False, False)
				If siguiente > 0 Then
					FormManager.Connection.Ejecutar(StringResolver.Decode(-2072595626) & CStr(siguiente) & StringResolver.Decode(-2072618526), False)
				End If

			Case StringResolver.Decode(-2072583286)
				CargarLista()
		End Select
	End Sub

#End Region

#Region "Funciones auxiliares"

	Private Sub CargarLista()
		BeginListUpdate(True)

		' Filters by both RecordId and the stored type, written as an integer.
		Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072595547) & CStr(RecordId) & StringResolver.Decode(-2072623350) & CStr(CInt(tipoObjetoLista)) & StringResolver.Decode(-2072617270), True)
			For Each fila As DataRow In tabla.Rows
				' Only the id and one text column are shown; the remaining columns stay empty.
				AddListItem(CLng(fila(StringResolver.Decode(-2072614484))), CStr(fila(StringResolver.Decode(-2072614497))), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
			Next
		End Using

		EndListUpdate(False)
	End Sub

	Protected Overrides Sub EditSelectedItem()
		AbrirForma(False)
	End Sub

	Private Sub AbrirForma(ByVal esNuevo As Boolean)
		Dim id As Long

		If Not esNuevo Then
			id = FormManager.Functions.ItemID(ItemListView)
			If id = 0 Then
				Exit Sub
			End If
		Else
			id = 0
		End If

		' Passes the list's type as the extra argument, so the opened form works on the same type.
		FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587309), RecordId, id, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), CInt(tipoObjetoLista), 0, ObjectType, Nothing)
	End Sub

	Public Overrides ReadOnly Property ScreenName() As String
		Get
			Return StringResolver.Decode(-2072595481)
		End Get
	End Property

#End Region

End Class
