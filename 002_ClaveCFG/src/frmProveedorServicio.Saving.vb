' Writes the provider/service record behind this form, one flagged section per call, and only
' section 1 has save logic. The main row is saved first, and the id it gets is put in Indice,
' which every later query and statement uses. e_CantActiv carries a second id from the main row
' into a type-specific row in another table. That id is then replaced by the id of the saved row
' and passed, with Indice, to an Ejecutar statement. Child rows are matched by id and reused, or
' created with defaults. GetOrCreateActivity upserts a single activity row and returns its id.
Imports DrataLor

Partial Public Class frmProveedorServicio
	Inherits frmDatos

	''' <summary>
	''' Returns True when the section is not flagged or has been written, and False only when the
	''' store built from AccessBytes fails to load. Database or conversion exceptions are not
	''' caught, so they reach the caller.
	''' </summary>
	Private Function SaveProviderService( _
	 ByVal seccion As Long) _
	 As Boolean

		' An unflagged section counts as success, so a caller can pass every section number and
		' only the flagged ones do any work.
		If GetRecordList().IsFlaggedById(seccion) = False Then Return True

		' Any flagged section other than 1 matches no case and falls through to Return True
		' without writing anything.
		Select Case seccion

			Case 1

				' For an existing record this is read from the main row. Each type branch below
				' then overwrites it with the id of the row it saves. For a new record it is still
				' 0 when the follow-up query is built.
				Dim e_CantActiv As Long = 0
				Dim e_Audios As SessionManager.EncryptedStore = Nothing

				' The store is built only when AccessBytes has more than one byte. With 0 or 1
				' bytes, e_Audios stays Nothing, and every step that depends on it is skipped: the
				' OtroCliente columns and the group rebuild.
				If AccessBytes.Length > 1 Then
					e_Audios = New SessionManager.EncryptedStore
					e_Audios.SetKeySource(SessionManager.HashText(GetTextBox3().Text))
					' A failed load returns False here, before any table is queried or written, so
					' nothing is partly saved.
					If e_Audios.TryLoad(AccessBytes) = False Then Return False
				End If
				'----------------------
				'Datos principales
				'----------------------
				Using dal = FormManager.Connection.Consultar(StringResolver.Decode(-2072589716) & Indice, _
				 StringResolver.Decode(-2072623920), True, True)

					With dal
						Dim fila As DataRow
						' A new row is added to the table before ValoresPredeterminados fills its
						' defaults. Company and customer index are then set per type. OtroCliente
						' sets no customer index here, because that value comes from the store
						' further down.
						If Nuevo = True Then
							fila = .NewRow
							.Rows.Add(fila)
							FormManager.Connection.ValoresPredeterminados(dal, fila)
							fila.Item(StringResolver.Decode(-2072623281)) = Empresa
							Select Case ServiceType
								Case Estructuras.srTipoProveedorServicio.Proveedor
									fila.Item(StringResolver.Decode(-2072629579)) = GetCustomerCode1().IndiceCliente
								Case Estructuras.srTipoProveedorServicio.Personal
									fila.Item(StringResolver.Decode(-2072629579)) = GetCustomerCode2().IndiceCliente
								Case Estructuras.srTipoProveedorServicio.VendedorEmpleto
									fila.Item(StringResolver.Decode(-2072629579)) = GetCustomerCode3().IndiceCliente
								Case Estructuras.srTipoProveedorServicio.OtroCliente
							End Select

							fila.Item(StringResolver.Decode(-2072623971)) = ServiceType
						Else
							' For an existing record the query must return at least one row, or
							' Rows(0) throws IndexOutOfRangeException.
							fila = .Rows(0)
							e_CantActiv = CLng(fila.Item(StringResolver.Decode(-2072622661)))
						End If

						' The type-specific assignments below run after this call. For any column
						' both of them touch, the value set below is the one left in the row.
						FormManager.Connection.GuardarCamposVentana(Me, Campos, dal, StringResolver.Decode(-2072589757), False)

						'Tipo de beneficiario
						Select Case ServiceType

							Case Estructuras.srTipoProveedorServicio.Proveedor
								fila.Item(StringResolver.Decode(-2072623181)) = GetTradeNameTextBox().Text

							Case Estructuras.srTipoProveedorServicio.OtroCliente
								' These four columns are set only when the store loaded. Otherwise
								' they keep their defaults for a new row, or their stored values
								' for an existing one.
								If e_Audios IsNot Nothing Then
									fila.Item(StringResolver.Decode(-2072629579)) =
									 CLng(e_Audios.GetValue(StringResolver.Decode(-2072590948), 0, 0))
									fila.Item(StringResolver.Decode(-2072623077)) =
									 SessionManager.EncodeText(CStr(e_Audios.GetValue(StringResolver.Decode(-2072590976), String.Empty, 0)))
									fila.Item(StringResolver.Decode(-2072617040)) =
									 CInt(e_Audios.GetValue(StringResolver.Decode(-2072632778), 0, 0))
									fila.Item(StringResolver.Decode(-2072620593)) = 1
								End If
								fila.Item(StringResolver.Decode(-2072623181)) = GetTextBox3().Text

							Case Estructuras.srTipoProveedorServicio.Personal
								fila.Item(StringResolver.Decode(-2072623181)) =
								 SessionManager.EncodeText(GetTextBox4().Text)
								fila.Item(StringResolver.Decode(-2072623077)) =
								 GetTextBox5().Text
								fila.Item(StringResolver.Decode(-2072637304)) =
								 GetTextBox6().Text
								' Val reads the leading numeric part and CInt rounds it. For
								' example, "12abc" gives 12, "abc" gives 0, and "3.6" gives 4. A
								' value beyond the Integer range throws OverflowException.
								fila.Item(StringResolver.Decode(-2072625191)) =
								 CInt(Val(GetTextBox7().Text))
								' CLng on the button's Tag needs a numeric value there. A Tag of
								' Nothing converts to 0.
								fila.Item(StringResolver.Decode(-2072589636)) =
								 CLng(GetButton4().Tag)

							Case Estructuras.srTipoProveedorServicio.VendedorEmpleto
								fila.Item(StringResolver.Decode(-2072623077)) =
								 GetTextBox8().Text
								fila.Item(StringResolver.Decode(-2072637304)) =
								 GetTextBox9().Text
								fila.Item(StringResolver.Decode(-2072623181)) = _
								 SessionManager.EncodeText(GetAgentNameTextBox().Text)
								fila.Item(StringResolver.Decode(-2072589636)) =
								 CLng(GetButton5().Tag)

						End Select

						' This column is set to 1 on every save of the main row, whatever the
						' type.
						fila.Item(StringResolver.Decode(-2072623977)) = 1

						FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
						' The id is read back only after Guardar. For a new record this is where
						' Indice gets its value, and every query below depends on it, so the save
						' must come first.
						Me.Indice = CLng(fila.Item(StringResolver.Decode(-2072614484)))
						fila = Nothing

					End With
				End Using

				' Each branch follows the same shape. It saves one row in the second table, links
				' it with Ejecutar, and refreshes the list entry. Proveedor and VendedorEmpleto
				' also sync line tables, and OtroCliente rebuilds groups from the store.
				Select Case ServiceType

					Case Estructuras.srTipoProveedorServicio.Proveedor

						'-----------------------------------
						'Direcciones
						'-----------------------------------
						Using dal = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & Indice _
						 & StringResolver.Decode(-2072623350) & ServiceType _
						 & StringResolver.Decode(-2072623236) & Estructuras.tsSeccion.Direcciones _
						 & StringResolver.Decode(-2072623250) & Estructuras.dcTipoObjeto.ProveedorServicio, _
						 StringResolver.Decode(-2072623147), True, True)

							' Each list item's Tag holds its id. A matching row is reused, and if
							' there is none, a row is created with Indice, the Tag, the type and
							' the section.
							For Each lswLineaDireccion As ListViewItem In GetListView1().Items

								Dim dir() As DataRow = dal.Select(StringResolver.Decode(-2072623280) &
								 CStr(lswLineaDireccion.Tag))
								Dim filaDireccion As DataRow
								If dir.Length = 0 Then

									filaDireccion = dal.NewRow
									dal.Rows.Add(filaDireccion)
									FormManager.Connection.ValoresPredeterminados(dal, filaDireccion)
									filaDireccion.Item(StringResolver.Decode(-2072623281)) = Indice
									filaDireccion.Item(StringResolver.Decode(-2072622661)) = lswLineaDireccion.Tag
									filaDireccion.Item(StringResolver.Decode(-2072616119)) = ServiceType
									filaDireccion.Item(StringResolver.Decode(-2072623971)) = Estructuras.dcTipoObjeto.ProveedorServicio
									filaDireccion.Item(StringResolver.Decode(-2072621564)) =
									 Estructuras.tsSeccion.Direcciones
								Else
									filaDireccion = dir(0)

								End If
								' The position is stored one-based, so the third item in the list
								' gets 3. Reordering the list rewrites this column on existing
								' rows.
								filaDireccion.Item(StringResolver.Decode(-2072623181)) = lswLineaDireccion.Index + 1
								filaDireccion.Item(StringResolver.Decode(-2072623977)) = 1
								filaDireccion = Nothing
							Next
							FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
							' Runs after the save, passing the list view and the same table.
							FormManager.Connection.ProcesarEliminados(GetListView1(), dal, StringResolver.Decode(-2072623187),
							 StringResolver.Decode(-2072622661))

						End Using

						Using dal = FormManager.Connection.Consultar(StringResolver.Decode(-2072590857) _
						 & e_CantActiv, StringResolver.Decode(-2072623920), True, True)

							Dim fila As DataRow

							' For a new record, e_CantActiv is still 0 when the query is built. A
							' row is therefore added rather than read with Rows(0).
							If Nuevo = True Then
								fila = dal.NewRow
								dal.Rows.Add(fila)
								FormManager.Connection.ValoresPredeterminados(dal, fila)
								' The date is written only when the row is created, so existing
								' rows keep their first date.
								fila.Item(StringResolver.Decode(-2072616119)) = Now.Date
							Else : fila = dal.Rows(0)
							End If

							fila.Item(StringResolver.Decode(-2072623977)) = 4

							fila.Item(StringResolver.Decode(-2072623971)) = SessionManager.EncodeText(GetCustomerCode1().RazonSocial)

							FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
							' Replaces e_CantActiv with the id of the row just saved, which the
							' Ejecutar statement below needs.
							e_CantActiv = CLng(fila.Item(StringResolver.Decode(-2072614484)))
							fila = Nothing
						End Using
						' Built by concatenating both ids, so it can only run after both rows have
						' been saved and read back.
						FormManager.Connection.Ejecutar(StringResolver.Decode(-2072590902) & e_CantActiv _
						 & StringResolver.Decode(-2072629585) & Indice & StringResolver.Decode(-2072618526), False)

						' The refreshed list entry shows the customer's RazonSocial, and the five
						' remaining fields are empty.
						ActualizarListaDatos(Indice, GetCustomerCode1().RazonSocial,
						 String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)

					' Same pattern as Proveedor, with the name taken from GetLabel5. When the
					' store loaded, the grouped data is then rewritten from it.
					Case Estructuras.srTipoProveedorServicio.OtroCliente

						Using dal = FormManager.Connection.Consultar(StringResolver.Decode(-2072590857) _
						 & e_CantActiv, StringResolver.Decode(-2072623920), True, True)

							Dim fila As DataRow

							If Nuevo = True Then
								fila = dal.NewRow
								dal.Rows.Add(fila)
								FormManager.Connection.ValoresPredeterminados(dal, fila)
								fila.Item(StringResolver.Decode(-2072616119)) = Now.Date
							Else : fila = dal.Rows(0)
							End If

							fila.Item(StringResolver.Decode(-2072623977)) = 4

							fila.Item(StringResolver.Decode(-2072623971)) = SessionManager.EncodeText(GetLabel5().Text)

							FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
							e_CantActiv = CLng(fila.Item(StringResolver.Decode(-2072614484)))
							fila = Nothing
						End Using
						FormManager.Connection.Ejecutar(StringResolver.Decode(-2072590902) & e_CantActiv _
						 & StringResolver.Decode(-2072629585) & Indice & StringResolver.Decode(-2072618526), False)

						ActualizarListaDatos(Indice, GetLabel5().Text,
						 String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)

						If e_Audios IsNot Nothing Then
							' Runs one statement per existing row for this Indice, built from that
							' row's id. It finishes before the table is queried again below, so
							' the reload reflects these statements.
							Using dt As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072591319) & Indice, True)
								For Each f As DataRow In dt.Rows
									FormManager.Connection.Ejecutar(StringResolver.Decode(-2072591345) &
									 CLng(f(StringResolver.Decode(-2072622661))) & StringResolver.Decode(-2072618526), False)
								Next
							End Using
							Using dal = FormManager.Connection.Consultar(StringResolver.Decode(-2072591319) & Indice,
							 StringResolver.Decode(-2072623920), True, True)

								' Each non-empty group must split into at least five fields: name, id, days,
								' start and period. A field that is missing throws
								' IndexOutOfRangeException. Days and start must fit a Byte (0 to
								' 255), or CByte throws OverflowException.
								Dim Grupos As String() = Split(CStr(e_Audios.GetValue(StringResolver.Decode(-2072591270),
								 String.Empty, 0)), StringResolver.Decode(-2072591295))
								Dim datos As String
								For i As Integer = 0 To Grupos.Length - 1
									datos = Grupos(i)
									' Empty groups are skipped. For example, an empty source
									' string splits into a single empty element, and a trailing
									' separator leaves a final empty one.
									If datos.Length = 0 Then Continue For
									Dim g() As String = Split(datos, StringResolver.Decode(-2072591173))

									' Any parts beyond the fifth are ignored.
									Dim ben As String = g(0)
									Dim idben As Long = CLng(g(1))
									Dim dias As Byte = CByte(g(2))
									Dim inicio As Byte = CByte(g(3))
									Dim periodo As String = g(4)

									' An existing Servicio row with this idben is reused. Its
									' stored id is passed to the five-argument
									' SaveProviderService, and in that branch the return value is
									' not kept.
									Dim filagrupo() As DataRow = _
									 dal.Select(StringResolver.Decode(-2072623501) & idben & StringResolver.Decode(-2072623250) &
									  Estructuras.dcTipoObjeto.Servicio)
									Dim filaben As DataRow = Nothing
									If filagrupo.Length = 0 Then
										filaben = dal.NewRow
										dal.Rows.Add(filaben)
										FormManager.Connection.ValoresPredeterminados(dal, filaben)
										filaben.Item(StringResolver.Decode(-2072623281)) = Indice
										' For a new row, the id column takes the value the
										' overload returns when called with id 0.
										filaben.Item(StringResolver.Decode(-2072622661)) =
										 SaveProviderService(ben, 0, e_CantActiv, dias, inicio)
										filaben.Item(StringResolver.Decode(-2072616119)) = idben
										filaben.Item(StringResolver.Decode(-2072623971)) = Estructuras.dcTipoObjeto.Servicio
									Else
										filaben = filagrupo(0)
										SaveProviderService(ben, CLng(filaben.Item(StringResolver.Decode(-2072622661))), e_CantActiv, dias, inicio)
									End If

									' Each non-empty period entry must hold a name and a numeric id.
									' Anything else throws in the indexing or in the CType
									' conversion.
									Dim filaLinea() As String = Split(periodo, StringResolver.Decode(-2072591179))
									' Each period entry becomes an Actividad row, found by
									' periodo1 or created. This follows the same reuse-or-create
									' rule as the group rows above.
									For j As Integer = 0 To filaLinea.Length - 1
										If filaLinea(j).Length = 0 Then Continue For
										Dim filaAgenda() As String = Split(filaLinea(j), StringResolver.Decode(-2072591185))
										Dim grup As String = filaAgenda(0)
										Dim periodo1 As Long = CType(filaAgenda(1), Long)
										Dim filagrupoPer() As DataRow = _
										 dal.Select(StringResolver.Decode(-2072623501) & periodo1 & StringResolver.Decode(-2072623250) & Estructuras.dcTipoObjeto.Actividad)
										Dim filaben1 As DataRow = Nothing
										If filagrupoPer.Length = 0 Then
											filaben1 = dal.NewRow
											dal.Rows.Add(filaben1)
											FormManager.Connection.ValoresPredeterminados(dal, filaben1)
											filaben1.Item(StringResolver.Decode(-2072623281)) = Indice
											' Calling with 0 creates a new activity, and its
											' returned id links this row to that activity.
											filaben1.Item(StringResolver.Decode(-2072622661)) = GetOrCreateActivity(grup, 0)
											filaben1.Item(StringResolver.Decode(-2072616119)) = periodo1
											filaben1.Item(StringResolver.Decode(-2072623971)) = Estructuras.dcTipoObjeto.Actividad
										Else
											filaben1 = filagrupoPer(0)
											' Passes the stored activity id so that activity row
											' is updated with grup. The returned id is not kept
											' here.
											GetOrCreateActivity(grup, CLng(filaben1.Item(StringResolver.Decode(-2072622661))))
										End If

									Next

								Next

								' One save covers every row added or changed in both loops.
								FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
							End Using
						End If

					' The second-table row and the list entry both use the same fixed string
					' instead of form text.
					Case Estructuras.srTipoProveedorServicio.Personal

						Using dal = FormManager.Connection.Consultar(StringResolver.Decode(-2072590857) _
						 & e_CantActiv, StringResolver.Decode(-2072623920), True, True)

							Dim fila As DataRow

							If Nuevo = True Then
								fila = dal.NewRow
								dal.Rows.Add(fila)
								FormManager.Connection.ValoresPredeterminados(dal, fila)
								fila.Item(StringResolver.Decode(-2072616119)) = Now.Date
							Else : fila = dal.Rows(0)
							End If

							fila.Item(StringResolver.Decode(-2072623977)) = 4

							fila.Item(StringResolver.Decode(-2072623971)) =
							SessionManager.EncodeText(StringResolver.Decode(-2072591207))
							FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
							e_CantActiv = CLng(fila.Item(StringResolver.Decode(-2072614484)))
							fila = Nothing
						End Using
						FormManager.Connection.Ejecutar(StringResolver.Decode(-2072590902) & e_CantActiv _
						 & StringResolver.Decode(-2072629585) & Indice & StringResolver.Decode(-2072618526), False)

						ActualizarListaDatos(Indice, StringResolver.Decode(-2072591207),
						 String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)

					' Saves and links the second-table row with a fixed string, then syncs two
					' line tables from the capture controls.
					Case Estructuras.srTipoProveedorServicio.VendedorEmpleto

						Using dal = FormManager.Connection.Consultar(StringResolver.Decode(-2072590857) _
						 & e_CantActiv, StringResolver.Decode(-2072623920), True, True)

							Dim fila As DataRow

							If Nuevo = True Then
								fila = dal.NewRow
								dal.Rows.Add(fila)
								FormManager.Connection.ValoresPredeterminados(dal, fila)
								fila.Item(StringResolver.Decode(-2072616119)) = Now.Date
							Else : fila = dal.Rows(0)
							End If

							fila.Item(StringResolver.Decode(-2072623977)) = 4

							fila.Item(StringResolver.Decode(-2072623971)) = SessionManager.EncodeText(StringResolver.Decode(-2072591214))
							FormManager.Connection.Guardar(StringResolver.Decode(-2072623920), True)
							e_CantActiv = CLng(fila.Item(StringResolver.Decode(-2072614484)))
							fila = Nothing
						End Using
						FormManager.Connection.Ejecutar(StringResolver.Decode(-2072590902) & e_CantActiv _
						 & StringResolver.Decode(-2072629585) & Indice & StringResolver.Decode(-2072618526), False)

						ActualizarListaDatos(Indice, StringResolver.Decode(-2072591214),
						 String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)

						Using dal = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & Indice _
						 & StringResolver.Decode(-2072623350) & ServiceType _
						 & StringResolver.Decode(-2072623236) & Estructuras.tsSeccion.PoliticasLineas _
						 & StringResolver.Decode(-2072623250) & Estructuras.dcTipoObjeto.ProveedorServicio, _
						 StringResolver.Decode(-2072623147), True, True)

							' Same reuse-or-create rule as the address lines, keyed by each
							' capture line's ID. Position is stored one-based, and a value from
							' Adicional is copied into each row.
							For Each linea_politica As objCaptura.Captura.capLinea In GetCapture1().Lineas

								Dim row() As DataRow = dal.Select(StringResolver.Decode(-2072623280) & linea_politica.ID)
								Dim lin As DataRow
								If row.Length = 0 Then
									lin = dal.NewRow
									dal.Rows.Add(lin)
									FormManager.Connection.ValoresPredeterminados(dal, lin)
									lin.Item(StringResolver.Decode(-2072623281)) = Indice
									lin.Item(StringResolver.Decode(-2072622661)) = linea_politica.ID
									lin.Item(StringResolver.Decode(-2072616119)) = ServiceType
									lin.Item(StringResolver.Decode(-2072623971)) =
									 Estructuras.dcTipoObjeto.ProveedorServicio
									lin.Item(StringResolver.Decode(-2072621564)) =
									 Estructuras.tsSeccion.PoliticasLineas
								Else : lin = row(0)
								End If
								lin.Item(StringResolver.Decode(-2072623181)) =
								 linea_politica.Index + 1
								lin.Item(StringResolver.Decode(-2072623175)) =
								 linea_politica.Adicional(StringResolver.Decode(-2072589761))

								lin.Item(StringResolver.Decode(-2072623977)) = 1
								lin = Nothing

							Next

							FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
							FormManager.Connection.ProcesarEliminados(GetCapture1(), dal, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

						End Using

						Using dal = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & Indice _
						 & StringResolver.Decode(-2072623350) & ServiceType _
						 & StringResolver.Decode(-2072623236) & Estructuras.tsSeccion.PoliticasDescuentosFinales _
						 & StringResolver.Decode(-2072623250) & Estructuras.dcTipoObjeto.ProveedorServicio, _
						 StringResolver.Decode(-2072623147), True, True)

							' Same as the policy lines, but for the discount capture and a
							' different section value.
							For Each linea_descuentos As objCaptura.Captura.capLinea In GetDiscountsCapture().Lineas

								Dim row() As DataRow = dal.Select(StringResolver.Decode(-2072623280) & linea_descuentos.ID)
								Dim lin As DataRow
								If row.Length = 0 Then
									lin = dal.NewRow
									dal.Rows.Add(lin)
									FormManager.Connection.ValoresPredeterminados(dal, lin)
									lin.Item(StringResolver.Decode(-2072623281)) = Indice
									lin.Item(StringResolver.Decode(-2072622661)) = linea_descuentos.ID
									lin.Item(StringResolver.Decode(-2072616119)) = ServiceType
									lin.Item(StringResolver.Decode(-2072623971)) =
									 Estructuras.dcTipoObjeto.ProveedorServicio
									lin.Item(StringResolver.Decode(-2072621564)) =
									 Estructuras.tsSeccion.PoliticasDescuentosFinales
								Else : lin = row(0)
								End If
								lin.Item(StringResolver.Decode(-2072623181)) =
								 linea_descuentos.Index + 1
								lin.Item(StringResolver.Decode(-2072623175)) =
								 linea_descuentos.Adicional(StringResolver.Decode(-2072589761))

								lin.Item(StringResolver.Decode(-2072623977)) = 1
								lin = Nothing

							Next

							FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
							' Runs after the save, passing the discount capture and this table.
							FormManager.Connection.ProcesarEliminados(GetDiscountsCapture(), dal, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

						End Using

				End Select

		End Select

		Return True
	End Function

	''' <summary>
	''' Queries by idActividad. An id of 0, or one with no row, yields an empty table, so a new row
	''' is created with defaults, Empresa and a Logistica type. Either way, the name and the fixed
	''' flag columns are overwritten, the row is saved, and the id column read back is returned.
	''' </summary>
	Private Function GetOrCreateActivity(ByVal nombre As String, ByVal idActividad As Long) As Long

		Using e_dal As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072621516) & idActividad, StringResolver.Decode(-2072591227), True, True)

			Dim filactividades As DataRow = Nothing
			' The Empresa and type values are set only on creation, so an existing activity keeps
			' its own.
			If e_dal.Rows.Count = 0 Then
				filactividades = e_dal.NewRow
				e_dal.Rows.Add(filactividades)
				FormManager.Connection.ValoresPredeterminados(e_dal, filactividades)
				filactividades.Item(StringResolver.Decode(-2072623281)) = Empresa
				filactividades.Item(StringResolver.Decode(-2072616119)) = Estructuras.acTipoActividad.Logistica
			Else : filactividades = e_dal.Rows(0)
			End If

			filactividades.Item(StringResolver.Decode(-2072614497)) = nombre
			filactividades.Item(StringResolver.Decode(-2072623977)) = 1
			filactividades.Item(StringResolver.Decode(-2072621564)) = 0
			filactividades.Item(StringResolver.Decode(-2072623077)) = 1
			filactividades.Item(StringResolver.Decode(-2072591126)) = 1
			filactividades.Item(StringResolver.Decode(-2072591132)) = 1
			filactividades.Item(StringResolver.Decode(-2072591138)) = 1
			filactividades.Item(StringResolver.Decode(-2072635821)) = 1
			filactividades.Item(StringResolver.Decode(-2072591160)) = 1
			filactividades.Item(StringResolver.Decode(-2072637979)) = 1
			filactividades.Item(StringResolver.Decode(-2072621470)) = 1
			FormManager.Connection.Guardar(StringResolver.Decode(-2072591227), True)
			' The parameter is ByVal, so reassigning it changes only the value returned. For
			' example, a call with 0 returns the newly saved row's id.
			idActividad = CLng(filactividades.Item(StringResolver.Decode(-2072614484)))
		End Using

		Return idActividad
	End Function

End Class
