' Lists the taxes of one tax type for the current record and opens the detail form for the
' selected tax. Configure takes the type from ObjetoPadreID and reloads the list on activation or
' on first load. Cargar_Datos fills the list, and Mostrar_Impuesto passes the type on to the
' detail form.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class TaxForm
	Inherits BaseForm

#Region "Vista"

#Region "Mensajes"
	Public Overrides Sub Configure(
			Activar As Boolean, ObjetoID As Long, ObjetoPadreID As Long,
			IDOrigen As Long, ObjetoTipo As dcTipoObjeto)

		MyBase.Configure(Activar, ObjetoID, ObjetoPadreID, IDOrigen, ObjetoTipo)
		' Stored on every call, before the reload check, so later commands use the latest type
		' even when the list is not reloaded.
		_ParamImpuesto = CType(ObjetoPadreID, Estructuras.imImpuestos)

		If (Activar = True Or IsLoaded = False) Then
			InitializeList()
			Cargar_Datos()
			IsLoaded = True
		End If
	End Sub
#End Region

#Region "Acciones"
	Protected Overrides Sub ExecuteCommand(strAccion As String)
		If (Me.IsDisposed = True) Then Exit Sub

		Select Case strAccion
			Case CTES_MENU.ImpuestoModificar : Mostrar_Impuesto()

			Case CTES_MENU.DatosActualizarLista : Cargar_Datos()

		End Select
	End Sub

	Private Sub Mostrar_Impuesto()
		Dim lngID As Long = FormManager.Functions.ItemID(ItemListView)
		If (lngID = 0) Then Exit Sub
		FormManager.OpenOrFocusForm(
				My.Resources.TXT_IMPUESTO_RETENCION, RecordId, lngID,
				New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), CLng(_ParamImpuesto),
				0, ObjectType, Nothing)
	End Sub
#End Region

#End Region

#Region "Lista"
	Private _ParamImpuesto As Estructuras.imImpuestos

#Region "Datos"
	Private Sub Cargar_Datos()
#Region "Res"
		Me.BeginListUpdate(True)
		' CStr of the enum gives its numeric value, so rows are filtered by type ID and sorted by
		' name. The first column joins the name and the percentage with Car_SepLista.
		Using tblVistaGrid As DataTable = FormManager.Connection.Consultar("SELECT * FROM T011_Impuesto WHERE T000_FichaID = " & CStr(RecordId) & " AND T011_TipoImpuestoID = " & CStr(_ParamImpuesto) & " ORDER BY T011_Nombre", True)
			For Each rowFila As DataRow In tblVistaGrid.Rows
				Me.AddListItem(CLng(rowFila("T011_ID")),
												 CStr(rowFila("T011_Nombre")) & Estructuras.Car_SepLista &
												 CStr(rowFila("T011_Porcentaje")),
												 Format(rowFila("T011_FechaOrigen"), Estructuras.FormatoFecha),
												 String.Empty, False, String.Empty, String.Empty, String.Empty)
			Next
		End Using
		Me.EndListUpdate(False)
#End Region
	End Sub
#End Region

#Region "Acciones"
	Protected Overrides Sub EditSelectedItem()
		Mostrar_Impuesto()
	End Sub
#End Region

#End Region

#Region "Datos"
	Public Overrides ReadOnly Property ScreenName() As String
		Get
			Return "Impuestos"
		End Get
	End Property
#End Region
End Class
