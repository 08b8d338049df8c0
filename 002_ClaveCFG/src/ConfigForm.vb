' Lists the configuration profiles from V003_ConperfilSelect and handles menu commands to create a
' profile, edit one or mark one as the default. Configure registers the four commands and fills
' the list on activation or on first load. ExecuteCommand dispatches the commands,
' Mostrar_Configuracion opens the detail form with AddListItem as its refresh callback, and
' Cargar_Datos rebuilds the list. ScreenName is the key for this screen's message lookups.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ConfigForm
	Inherits BaseForm
#Region "Vista"

#Region "Mensajes"
	Public Overrides Sub Configure(
			Activar As Boolean, ObjetoID As Long, ObjetoPadreID As Long,
			IDOrigen As Long, ObjetoTipo As dcTipoObjeto)

		MyBase.Configure(Activar, ObjetoID, ObjetoPadreID, IDOrigen, ObjetoTipo)

		' This runs on every activation, and also on the first call whatever Activar is; after
		' that, IsLoaded stops inactive calls from reloading the list.
		If (Activar = True Or IsLoaded = False) Then
			InitializeList(CTES_MENU.ConfiguracionCuentaNueva, CTES_MENU.ConfiguracionModificar, CTES_MENU.ConfiguracionDefecto, CTES_MENU.DatosActualizarLista)
			Cargar_Datos()
			IsLoaded = True
		End If
	End Sub

#End Region

#Region "Acciones"
	Protected Overrides Sub ExecuteCommand(strAccion As String)
		If (Me.IsDisposed = True) Then Exit Sub

		Select Case strAccion
			Case CTES_MENU.ConfiguracionCuentaNueva : Mostrar_Configuracion(True)
			Case CTES_MENU.ConfiguracionModificar : Mostrar_Configuracion(False)

			Case CTES_MENU.ConfiguracionDefecto
				' A result of 1 is refused with message 2. Any other positive ID gets
				' T003_PerfilID set to 1, and then GetSelectedItemId runs again with False.
				' ApplyProfile runs for every result that does not take the 1 branch, including 0.
				Dim intResp As Long = GetSelectedItemId(True, True)
				If (intResp = 1) Then
					MsgBox(FormManager.Languages.MensajePantallaReferencia(ScreenName, "MENSAJE", 2, String.Empty), MsgBoxStyle.Information, "Información")
					Exit Sub
				ElseIf (intResp > 0) Then
					FormManager.Connection.Ejecutar("UPDATE T003_Configuracion SET T003_PerfilID = 1 WHERE T003_ID = " & CStr(intResp), False)
					GetSelectedItemId(True, False)
				End If
				FormManager.Home.ApplyProfile(True)

			Case CTES_MENU.DatosActualizarLista : Cargar_Datos()

		End Select
	End Sub

	Private Sub Mostrar_Configuracion(bolNueva As Boolean)
		Dim lngID As Long
		If (bolNueva = False) Then
			lngID = FormManager.Functions.ItemID(ItemListView)
			If (lngID = 0) Then Exit Sub
		Else
			lngID = 0
			Using tblTotal As DataTable = FormManager.Connection.Consultar("SELECT COUNT(*) AS Total FROM T003_Configuracion", True)
				' Creation is capped at ten rows: with 10 rows already stored, message 4 is shown
				' and no form opens.
				If (CLng(tblTotal.Rows(0)("Total")) >= 10) Then
					MsgBox(FormManager.Languages.MensajePantallaReferencia(ScreenName, "MENSAJE", 4, String.Empty), MsgBoxStyle.Information, "Información")
					Exit Sub
				End If
			End Using
		End If
		' An ID of 0 opens the form for a new profile. AddListItem is passed as the list
		' refresh handler.
		FormManager.OpenOrFocusForm(Estructuras.FichaGUID.Configuracion, RecordId, lngID,
									New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem),
									0, 0, ObjectType, Nothing)
	End Sub
#End Region

#End Region

#Region "Lista"

#Region "Datos"
	Private Sub Cargar_Datos()
#Region "Res"
		Me.BeginListUpdate(True)
		' Only the three text columns pass through DecodeText; T003_ID is used as the list key as
		' stored.
		Using tblVistaGrid As DataTable = FormManager.Connection.Consultar("SELECT * FROM V003_ConperfilSelect", True)
			Dim rowFila As DataRow
			For Each rowFila In tblVistaGrid.Rows
				Me.AddListItem(CLng(rowFila("T003_ID")), SessionManager.DecodeText(CStr(rowFila("V001_Nombre"))),
								  SessionManager.DecodeText(CStr(rowFila("T003_Tipo"))), SessionManager.DecodeText(CStr(rowFila("T003_Estado"))),
								  False, String.Empty, String.Empty, String.Empty)
			Next
		End Using
		Me.EndListUpdate(False)
#End Region
	End Sub
#End Region

#Region "Acciones"
	Protected Overrides Sub EditSelectedItem()
		Mostrar_Configuracion(False)
	End Sub
#End Region

#End Region

#Region "Datos"
	Public Overrides ReadOnly Property ScreenName() As String
		Get
			Return "ConfiguracionPerfil"
		End Get
	End Property
#End Region
End Class
