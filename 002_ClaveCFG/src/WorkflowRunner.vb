' Seeds an object with related rows and workflow records, one section after another. ProcessObject
' runs four sections in a fixed order. Each section first counts the existing rows for idObjeto
' and fills itself only when that count is zero; the first section also treats any count below 3
' as zero. The first and last sections drive the shared progress display on forma. The last
' section builds each workflow stage through CrearFlujo, which opens, saves and disposes a
' WorkflowView.
Imports DrataLor.Estructuras

Module WorkflowRunner

	''' <summary>
	''' Runs the four seeding sections for idObjeto in order; forma hosts the progress display, and
	''' tipoObj is passed on only to CrearFlujo.
	''' </summary>
	Public Sub ProcessObject(ByVal idObjeto As Long, ByVal tipoObj As dcTipoObjeto, ByVal forma As Form)
		Dim contador As Long
		Dim tipo As Long

		' Every count query reads the same column from its first row, so each query has to return
		' a row; idObjeto is appended directly to the query text.
		Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072587051) & CStr(idObjeto), True)
			contador = CLng(tabla.Rows(0)(StringResolver.Decode(-2072586495)))
		End Using

		' A count of 1 or 2 runs a statement for idObjeto and then forces contador to 0, so the
		' next block refills the section just as it would an empty one. With 3 or more rows the
		' section is left as it is. For example, a count of 2 leads to the statement and then 1000
		' type lookups.
		If contador < 3 Then
			FormManager.Connection.Ejecutar(StringResolver.Decode(-2072586371) & CStr(idObjeto), False)
			contador = 0
		End If

		If contador = 0 Then
			' The 1000 given to the progress setup matches the 1000 Avanzar calls in the loop, one
			' per type number, whether or not that number yields a row.
			FormManager.Functions.IniciarProgreso(100, True, 1000, forma)
			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072586415))
			For tipo = 1 To 1000
				FormManager.Functions.Avanzar()
				Dim nombreTipo As String = FormManager.Variables.MostrarTipoObjeto(tipo)
				' Numbers for which MostrarTipoObjeto returns an empty string are skipped. Each
				' other number adds one statement carrying idObjeto, the returned name and the
				' number itself.
				If nombreTipo <> String.Empty Then
					FormManager.Connection.Ejecutar(StringResolver.Decode(-2072586310) & CStr(idObjeto) & StringResolver.Decode(-2072586260) & nombreTipo & StringResolver.Decode(-2072586265) & CStr(tipo) & StringResolver.Decode(-2072586274), False)
				End If
			Next
			FormManager.Functions.TerminarProgreso()
		End If

		' Each section recounts on its own, so a nonzero count left by an earlier run skips only
		' that section.
		Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072586297) & CStr(idObjeto), True)
			contador = CLng(tabla.Rows(0)(StringResolver.Decode(-2072586495)))
		End Using

		If contador = 0 Then
			' Six statements share one prefix and idObjeto and differ only in their suffix. They
			' run in this order, with no progress display.
			FormManager.Connection.Ejecutar(StringResolver.Decode(-2072586637) & CStr(idObjeto) & StringResolver.Decode(-2072586572), False)
			FormManager.Connection.Ejecutar(StringResolver.Decode(-2072586637) & CStr(idObjeto) & StringResolver.Decode(-2072586605), False)
			FormManager.Connection.Ejecutar(StringResolver.Decode(-2072586637) & CStr(idObjeto) & StringResolver.Decode(-2072586498), False)
			FormManager.Connection.Ejecutar(StringResolver.Decode(-2072586637) & CStr(idObjeto) & StringResolver.Decode(-2072586529), False)
			FormManager.Connection.Ejecutar(StringResolver.Decode(-2072586637) & CStr(idObjeto) & StringResolver.Decode(-2072587984), False)
			FormManager.Connection.Ejecutar(StringResolver.Decode(-2072586637) & CStr(idObjeto) & StringResolver.Decode(-2072588002), False)
		End If

		Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072587917) & CStr(idObjeto), True)
			contador = CLng(tabla.Rows(0)(StringResolver.Decode(-2072586495)))
		End Using

		' A single statement, again run only when its own count is zero.
		If contador = 0 Then
			FormManager.Connection.Ejecutar(StringResolver.Decode(-2072587857) & CStr(idObjeto) & StringResolver.Decode(-2072587831), False)
		End If

		Using tabla As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072588274) & CStr(idObjeto), True)
			contador = CLng(tabla.Rows(0)(StringResolver.Decode(-2072586495)))
		End Using

		If contador = 0 Then
			' The 42 passed here equals the Avanzar calls below. Twelve workflows in Fase1 with
			' three stages each give 36, Flujo01 in Fase2 with three stages brings it to 39, and
			' Flujo16, Flujo17 and Flujo09 with one stage each bring it to 42. Adding or removing
			' a CrearFlujo call means changing this number to match.
			FormManager.Functions.IniciarProgreso(1, True, 42, forma)

			' Each group shows a message built from a prefix, the workflow name looked up by
			' number, and a suffix. The number passed to MostrarFlujoTrabajo matches the flow in
			' the calls below, here 2 for Flujo02. Avanzar comes before every CrearFlujo, so the
			' bar moves before each stage is created.
			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 2) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo02, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo02, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo02, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 8) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo08, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo08, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo08, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 3) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo03, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo03, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo03, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 4) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo04, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo04, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo04, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 5) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo05, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo05, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo05, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 6) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo06, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo06, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo06, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 10) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo10, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo10, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo10, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 11) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo11, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo11, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo11, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 12) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo12, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo12, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo12, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 13) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo13, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo13, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo13, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 14) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo14, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo14, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo14, flFase.Fase1, flEtapa.Etapa3)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 15) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo15, flFase.Fase1, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo15, flFase.Fase1, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo15, flFase.Fase1, flEtapa.Etapa3)

			' Flujo01 is created after Flujo15 and, unlike the groups above, in Fase2; it still
			' gets three stages.
			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 1) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo01, flFase.Fase2, flEtapa.Etapa1)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo01, flFase.Fase2, flEtapa.Etapa2)
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo01, flFase.Fase2, flEtapa.Etapa3)

			' Flujo16, Flujo17 and Flujo09 each get one stage, Etapa1 of Fase2, and so one Avanzar
			' each.
			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 16) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo16, flFase.Fase2, flEtapa.Etapa1)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 17) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo17, flFase.Fase2, flEtapa.Etapa1)

			FormManager.Functions.MostrarMensajeAvance(StringResolver.Decode(-2072588204) & FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), 9) & StringResolver.Decode(-2072611691))
			FormManager.Functions.Avanzar()
			CrearFlujo(idObjeto, tipoObj, flFlujoTrabajo.Flujo09, flFase.Fase2, flEtapa.Etapa1)

			' Closes the progress started for the 42 stages; it is reached only when this section
			' ran.
			FormManager.Functions.TerminarProgreso()
		End If
	End Sub

	''' <summary>
	''' Creates one workflow stage for the object. A fresh WorkflowView is opened on the object,
	''' workflow, phase, stage and type, a record is loaded, AutoSave stores it, and the fields are
	''' unbound before Dispose. Each call uses and releases its own view.
	''' </summary>
	Private Sub CrearFlujo(ByVal idObjeto As Long, ByVal tipoObj As dcTipoObjeto, ByVal flujo As flFlujoTrabajo, ByVal fase As flFase, ByVal etapa As flEtapa)
		Dim vista As New WorkflowView()
		vista.Open(idObjeto, flujo, fase, etapa, tipoObj)
		' Loads with 0, the same id the list forms pass when they open a new item.
		vista.LoadRecord(0)
		vista.AutoSave()
		' Unbinds before Dispose, so the view is released with its fields already detached.
		vista.UnbindFields()
		vista.Dispose()
	End Sub

End Module
