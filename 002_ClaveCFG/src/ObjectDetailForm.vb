' Shows the items that belong to the record in RecordId and maps menu commands onto new, edit, a
' guarded statement on the selected item, and reload. The list is filled once per load. AbrirForma
' hands AddListItem to the form it opens, so rows saved there appear in this list.
Imports DrataLor.Estructuras

Public NotInheritable Class ObjectDetailForm

#Region "Subrutinas del constructor del objeto"

	Public Overrides Sub Configure(ByVal esNuevo As Boolean, ByVal idObjeto As Long, ByVal parametro As Long, ByVal formaHandle As Long, ByVal tipoObj As dcTipoObjeto)

		MyBase.Configure(esNuevo, idObjeto, parametro, formaHandle, tipoObj)

		' Or evaluates both sides; a form that is already loaded and is reconfigured for an
		' existing object keeps its current list.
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
				siguiente = GetSelectedItemId(False, True)
				' Zero or less means nothing is selected. Only the first result row is read, and a
				' flag of 1 shows a message and stops before the statement runs.
				If siguiente > 0 Then
					Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072550258) & CStr(siguiente), True)
						If CByte(tabla.Rows(0)(StringResolver.Decode(-2072630114))) = 1 Then
							MsgBox(FormManager.Languages.MensajePantallaReferencia(ScreenName, StringResolver.Decode(-2072613175), 2, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
							Exit Sub
						End If
					End Using

					' Called again with the flags swapped, only after the check has passed;
					' siguiente keeps the id from the first call.
					GetSelectedItemId(True, False)
					FormManager.Connection.Ejecutar(StringResolver.Decode(-2072550169) & CStr(siguiente) & StringResolver.Decode(-2072618526), False)
				End If

			Case StringResolver.Decode(-2072583286)
				CargarLista()
		End Select
	End Sub

#End Region

#Region "Funciones auxiliares"

	Private Sub CargarLista()
		BeginListUpdate(True)

		Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072549582) & CStr(RecordId) & StringResolver.Decode(-2072637615), True)
			For Each fila As DataRow In tabla.Rows
				' A row whose flag equals 1, the same flag checked in ExecuteCommand, gets a
				' localized note from this screen's messages appended to its second column.
				AddListItem(CLng(fila(StringResolver.Decode(-2072614484))), CStr(fila(StringResolver.Decode(-2072616119))), CStr(fila(StringResolver.Decode(-2072614497))) & CStr(IIf(CByte(fila(StringResolver.Decode(-2072630114))) = 1, StringResolver.Decode(-2072637500) & FormManager.Languages.MensajePantallaReferencia(ScreenName, StringResolver.Decode(-2072613175), 3, String.Empty), String.Empty)), Format(fila(StringResolver.Decode(-2072623971)), StringResolver.Decode(-2072580109)), False, String.Empty, String.Empty, String.Empty)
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
			' Zero is the id passed for a new item, so here it means there is nothing to edit.
			If id = 0 Then
				Exit Sub
			End If
		Else
			id = 0
		End If

		FormManager.OpenOrFocusForm(StringResolver.Decode(-2072588085), RecordId, id, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), 0, 0, ObjectType, Nothing)
	End Sub

	Public Overrides ReadOnly Property ScreenName() As String
		Get
			Return StringResolver.Decode(-2072616591)
		End Get
	End Property

#End Region

End Class
