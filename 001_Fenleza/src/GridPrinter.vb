' Prints or previews the visible rows of a DataGridView as a paged table, with a company-name and
' title header on the first page. The constructor asks for a printer and picks A4 or Carta paper.
' It switches to landscape when the columns would shrink below 60%, then computes a scaled X and
' width for each printable column in a ColumnLayout collection keyed by column name.
' PrintOrPreview starts the PrintDocument; BeginPrint sets the hard-margin offsets, and each
' PrintPage calls Imprimir_grilla, which resumes at current_row and flags whether another page
' follows. Dispose must be called afterwards to restore the cursor and the grid's column sizing
' and to free the document and fonts.
Imports System.Drawing.Printing
Imports DrataLor.Estructuras

Public NotInheritable Class GridPrinter
	Implements IDisposable

	Private disposed As Boolean = False
	' cache de datos para impresión
	Private pd As Printing.PrintDocument
	Private nowprinting As Integer = 1 ' página que se está imprimiendo actualmente
	Private id_empresa As Long
	Private imptitle As String
	''' <summary>
	''' Set by Imprimir_grilla and copied to HasMorePages by Print_PrintPage; True means rows remain
	''' after the current page.
	''' </summary>
	Private continua_impresion As Boolean = False
	Private visualizacion As Boolean
	''' <summary>
	''' Both cached fonts use singleLine as their size; ImprimirTexto picks them whenever a caller
	''' asks for size 8, and ReleaseResources disposes them.
	''' </summary>
	Private fuenteNegrita As Font
	Private fuenteNormal As Font
	''' <summary>
	''' Graphics of the page being printed, set at the start of each PrintPage and used by
	''' ImprimirTexto and the line calls.
	''' </summary>
	Private grafico As Graphics
	Private informacion As DrataLor.Estructuras.celEmpresa
	''' <summary>
	''' Columns named here are still printed, but if the column is first or follows a visible column
	''' it becomes grouped: it is drawn on a second line and left out of the width total.
	''' </summary>
	Private columnas_no_imprimir As String()
	''' <summary>
	''' Columns named here are left out of the printout entirely.
	''' </summary>
	Private columnas_ocultas As String()
	''' <summary>
	''' ColumnLayout entries keyed by column name, in grid column order; each entry's Index is its
	''' 1-based position.
	''' </summary>
	Private total_columnas As Collection
	''' <summary>
	''' Paper size in hundredths of an inch; width and height are swapped when landscape is chosen,
	''' so ancho_pagina is always the printed width.
	''' </summary>
	Private ancho_pagina As Integer = 0
	Private alto_pagina As Integer = 0
	Private objetivo As DataGridView
	''' <summary>
	''' Next grid row to print; it is also the loop variable in Imprimir_grilla, so it carries over
	''' from one page to the next.
	''' </summary>
	Private current_row As Integer = 0
	''' <summary>
	''' Font size in points, derived from the scale factor and held at 7 or more.
	''' </summary>
	Private singleLine As Single = 8
	Private objSeteos As PageSettings
	''' <summary>
	''' Set in EventoAlImprimir and added to every drawing coordinate.
	''' </summary>
	Private offsetX As Single = 0.0
	Private offsetY As Single = 0.0
	Private FormActivo As Form
	''' <summary>
	''' True when the printer dialog was cancelled; PrintOrPreview then returns without printing.
	''' </summary>
	Public PrintCancelled As Boolean = False

	Public Sub New(ByVal dg As DataGridView, ByVal Titulo As String, ByVal idEmpresa As Long, ByVal ConVistaPrevia As Boolean, ByVal columnas_NOimpr() As String, ByVal columnas_ocult() As String, Optional ByVal forzar_apaisado As Boolean = False)
		' The wait cursor stays until ReleaseResources restores it.
		FormActivo = AppGlobals.MainForm.VentanaActiva()
		If FormActivo IsNot Nothing Then
			FormActivo.Cursor = Cursors.WaitCursor
		End If
		imptitle = Titulo
		objetivo = dg
		columnas_ocultas = columnas_ocult
		columnas_no_imprimir = columnas_NOimpr
		visualizacion = ConVistaPrevia
		id_empresa = idEmpresa

		' informacion is passed here and later supplies RazonSocial for the first-page header.
		Call AppGlobals.Variables.MostrarDatosEmpresa(AppGlobals.Connection, informacion, id_empresa, False)

		pd = New Printing.PrintDocument
		' StandardPrintController prints without the default page-progress dialog.
		pd.PrintController = New Printing.StandardPrintController
		'configuración de impresora
		If Not ConfigurarImpresora() Then
			' Returns before any column settings are changed, so ReleaseResources has nothing to reset on
			' the grid. PrintOrPreview then does nothing.
			PrintCancelled = True
			Return
		End If

		' Setea Handlers de eventos 
		AddHandler pd.PrintPage, AddressOf Print_PrintPage
		AddHandler pd.BeginPrint, AddressOf EventoAlImprimir

		Dim alturaHeader As Integer
		With pd
			.DocumentName = StringDecoder.GetString(-943711200) & imptitle.Replace(StringDecoder.GetString(-943712813), StringDecoder.GetString(-943718069))
			' Takes the first paper size named A4 or Carta that the printer offers; if neither
			' exists, the printer's default paper stays.
			For Each paper As Printing.PaperSize In pd.PrinterSettings.PaperSizes
				If paper.PaperName = "A4" Or paper.PaperName = "Carta" Then
					pd.DefaultPageSettings.PaperSize = paper
					Exit For
				End If
			Next
		End With

		' With OriginAtMargins False and zero margins, coordinates are measured from the page
		' corner; EventoAlImprimir then corrects for the hard margins.
		pd.OriginAtMargins = False
		With pd.DefaultPageSettings
			.Margins.Left = 0
			.Margins.Top = 0
		End With
		ancho_pagina = pd.DefaultPageSettings.PaperSize.Width
		alto_pagina = pd.DefaultPageSettings.PaperSize.Height

		'Pasar el formato standard a ajustable 
		For Each t As DataGridViewColumn In objetivo.Columns
			' Columns may grow to fit their contents but never shrink below their current width.
			' ReleaseResources resets both settings.
			t.MinimumWidth = t.Width
			t.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
		Next

		total_columnas = New Collection
		Dim sum_ancho_col As Integer = 0
		Dim es_ocult_print As Byte
		' First pass: sums the widths of visible main-line columns, skipping hidden and grouped
		' ones, to find how much the grid must shrink.
		For Each columnGrid As DataGridViewColumn In objetivo.Columns
			If columnGrid.Visible Then
				es_ocult_print = 1
				For Each c As String In columnas_no_imprimir
					If c = columnGrid.Name Then
						If columnGrid.Index > 0 Then
							If objetivo.Columns(columnGrid.Index - 1).Visible Then
								es_ocult_print = 0
							End If
						Else
							es_ocult_print = 0
						End If
					End If
				Next
				For Each c As String In columnas_ocultas
					If c = columnGrid.Name Then
						es_ocult_print = 0
					End If
				Next
				If es_ocult_print = 1 Then
					sum_ancho_col += columnGrid.Width
				End If
			End If
		Next

		'obtener factor de escala de todo el grid , largo por ancho
		Dim scaleX As Double = (ancho_pagina - 60) / sum_ancho_col
		If scaleX > 1 Then
			scaleX = 1
		End If

		'PRIMERO PREGUNTO GRILLA SIN CODIGO PORQUE EL TAMAÑO DE IMPRESION ES MAS GRANDE
		'ENTONCES SI EL FACTOR CALULADO ES INFERIOR A 60% LO EVALUO PARA HORIZONTAL,
		'PREGUNTANDO TB SI NO GOLPIA EL ANCHO MAXIMO DEL DOCUMENTO
		If scaleX < 0.6 Or forzar_apaisado Then
			'cambiar a apaisado grid sin columnas de codigos
			pd.DefaultPageSettings.Landscape = True
			alto_pagina = pd.DefaultPageSettings.PaperSize.Width
			ancho_pagina = pd.DefaultPageSettings.PaperSize.Height
			'and recalcular
			scaleX = (ancho_pagina - 60) / sum_ancho_col
		End If
		' Int truncates, so 8 × 0.72 = 5.76 gives 5, which the floor below raises to 7.
		singleLine = CInt(Int(8 * scaleX))
		If (singleLine < 7) Then
			singleLine = 7
		End If

		'definir font
		Me.fuenteNegrita = New_Font(singleLine, True, False, False)
		Me.fuenteNormal = New_Font(singleLine, False, False, False)

		'SECUNBDA PARTE
		'CALCULAR EL ANCHO Y LA POSICION DE CADA COLUMNA

		alturaHeader = 20
		Dim son_col_print As Byte
		For Each columnGrid As DataGridViewColumn In objetivo.Columns
			If columnGrid.Visible Then
				son_col_print = 1
				For Each c As String In columnas_ocultas
					If c = columnGrid.Name Then
						son_col_print = 0
					End If
				Next
				If son_col_print = 1 Then
					' Grouping follows the same rule as the first pass; grouped columns get no X
					' here and are placed in the loop below.
					Dim objColumnaGrillaNueva As New ColumnLayout
					objColumnaGrillaNueva.Index = total_columnas.Count + 1
					For Each c As String In columnas_no_imprimir
						If c = columnGrid.Name And columnGrid.Visible Then
							If columnGrid.Index > 0 Then
								If objetivo.Columns(columnGrid.Index - 1).Visible Then
									objColumnaGrillaNueva.IsGrouped = True
								End If
							Else
								objColumnaGrillaNueva.IsGrouped = True
							End If
						End If
					Next

					If Not objColumnaGrillaNueva.IsGrouped Then
						' Example: factor 0.72 and grid width 100 give Width 71, and the next
						' column starts 72 further right, leaving a one-unit gap.
						objColumnaGrillaNueva.Width = CInt(Int(scaleX * columnGrid.Width)) - 1
						objColumnaGrillaNueva.X = alturaHeader
						alturaHeader += CInt(Int(scaleX * columnGrid.Width))
					End If
					objColumnaGrillaNueva.Column = columnGrid
					' Alignment comes from the column's cell template; any other value leaves
					' Justificado at its default.
					Select Case columnGrid.CellTemplate.Style.Alignment
						Case DataGridViewContentAlignment.BottomLeft, DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.NotSet
							objColumnaGrillaNueva.Justificado = Justificacion.Left
						Case DataGridViewContentAlignment.BottomRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.TopRight
							objColumnaGrillaNueva.Justificado = Justificacion.Right
						Case DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.TopCenter
							objColumnaGrillaNueva.Justificado = Justificacion.Center

					End Select

					' Keyed by column name so the next loop can look each entry up.
					total_columnas.Add(objColumnaGrillaNueva,
									  columnGrid.Name,
									  Nothing,
									  Nothing)
				End If
			End If
		Next

		' Second pass places grouped columns; it needs the X values that the loop above set for
		' earlier columns.
		For Each col As DataGridViewColumn In objetivo.Columns
			If col.Visible Then
				Dim es_ocult As Byte = 1
				For Each c As String In columnas_ocultas
					If c = col.Name Then
						es_ocult = 0
					End If
				Next
				If es_ocult = 1 Then
					Dim objColGrid As ColumnLayout = CType(total_columnas.Item(col.Name), ColumnLayout)
					If objColGrid.IsGrouped Then
						objColGrid.Width = CInt(Int(scaleX * col.Width)) - 1
						' A grouped column goes on a second line, indented 20 scaled units from
						' the column added just before it. Index - 1 is that column's 1-based
						' position in the Collection. The first column is indented from the left edge.
						If objColGrid.Index > 1 Then
							objColGrid.X = CType(total_columnas.Item(objColGrid.Index - 1), ColumnLayout).X + CInt(Int(scaleX * 20))
						Else
							objColGrid.X = 20 + CInt(Int(scaleX * 20))
						End If
					End If
				End If
			End If
		Next

	End Sub

	''' <summary>
	''' Muestra el cuadro de DIALOGO para configurar la impresora
	''' </summary>
	''' <returns>Retorna True si se logro configurar la impresora y false en caso de cancelar</returns>
	''' <remarks></remarks>
	Private Function ConfigurarImpresora() As Boolean
		Dim est As New PrinterSettings
		Using dlg As New PrintDialog

			est = pd.PrinterSettings
			' The last chosen printer name is read from a stored setting, with the document's
			' current printer as the fallback.
			est.PrinterName = CStr(AppGlobals.ReadKeyValue(StringDecoder.GetString(-943698223), est.PrinterName))

			'---- Seleccionar impresora de la red y reestablecer configuracion
			Dim impresora_unica As Boolean = False
			' A stored name that is not among the installed printers is cleared before the dialog
			' opens.
			For Each x As String In Printing.PrinterSettings.InstalledPrinters
				If est.PrinterName = x Then
					impresora_unica = True
					Exit For
				End If
			Next
			If Not impresora_unica Then
				est.PrinterName = String.Empty
			End If

			With dlg
				.AllowPrintToFile = False
				.AllowSelection = False
				.AllowSomePages = False
				.PrintToFile = False
				.ShowHelp = False
				.ShowNetwork = True
				.PrinterSettings = est
				' Only on OK is the chosen printer name written back under the same setting for
				' next time.
				If .ShowDialog = Windows.Forms.DialogResult.OK Then
					est = .PrinterSettings
					Call AppGlobals.WriteKeyValue(StringDecoder.GetString(-943698223), est.PrinterName)
				Else
					Return False
				End If
			End With

		End Using

		pd.PrinterSettings = est
		Return True

	End Function

	' Manejadores de eventos del componente PrintDocument
	Private Sub Print_PrintPage(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
		' PrintPage fires once per page; HasMorePages follows the flag left by Imprimir_grilla, so
		' pages are requested until the last row is drawn.
		grafico = ev.Graphics
		Imprimir_grilla()
		nowprinting += 1
		ev.HasMorePages = continua_impresion

		' Resetting both counters after the last page lets the same document be printed again,
		' e.g. from the preview, starting at page 1 and row 0.
		If Not continua_impresion Then
			nowprinting = 1
			current_row = 0
		End If

	End Sub

	Public Sub PrintOrPreview(ByVal enabledHandler As DrataLor.clsGeneral.GeneralHabilitadoEventHandler, ByVal frm As Form)
		'si se canceló la configuración de la impresora no se hace nada
		If PrintCancelled Then
			Return
		End If

		' Without preview the document goes straight to the printer chosen in the constructor;
		' otherwise the shared preview routine receives the document, handler and form.
		If Not visualizacion Then
			pd.Print()
		Else
			AppGlobals.General.VistaPrevia(enabledHandler, pd, frm)
		End If
	End Sub

	Protected Sub ReleaseResources(ByVal disposing As Boolean)
		' Guarded by disposed, so a second call does nothing.
		If Not disposed Then
			If FormActivo IsNot Nothing Then
				FormActivo.Cursor = Cursors.Default
			End If
			' total_columnas is set only when the printer dialog was accepted. Every column then
			' gets MinimumWidth 5 and NotSet, not its earlier values.
			If total_columnas IsNot Nothing Then
				For Each col As DataGridViewColumn In objetivo.Columns
					col.MinimumWidth = 5
					col.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
				Next
				For Each item As ColumnLayout In total_columnas
				Next
				total_columnas.Clear()
			End If
			If pd IsNot Nothing Then
				' Handlers are detached before the document is disposed.
				RemoveHandler pd.PrintPage, AddressOf Print_PrintPage
				RemoveHandler pd.BeginPrint, AddressOf EventoAlImprimir
				pd.Dispose()
			End If
			If fuenteNegrita IsNot Nothing Then
				fuenteNegrita.Dispose()
			End If
			If fuenteNormal IsNot Nothing Then
				fuenteNormal.Dispose()
			End If
		End If
		disposed = True
	End Sub

	Public Sub Dispose() Implements IDisposable.Dispose
		ReleaseResources(True)
		GC.SuppressFinalize(Me)
	End Sub

	Private Function Imprimir_grilla() As Boolean
		' alto goes to ImprimirTexto by reference as a 100-unit height limit and comes back as the
		' measured height.
		Dim alto As Integer = 100
		Dim posY As Integer
		posY = 10
		Dim altoNroPagina As Integer = 100

		' Page number, right-aligned (alignment 1) against a point 20 units from the right edge.
		ImprimirTexto(StringDecoder.GetString(-943679031) & CStr(nowprinting), ancho_pagina - 20, 5, altoNroPagina, False, 8, 1, 0, False)
		' Page 1 carries the centred company name and title, each advancing posY by its measured
		' height; later pages just start 10 lower.
		If nowprinting = 1 Then
			ImprimirTexto(informacion.RazonSocial, 0, posY, alto, True, 10, 2, ancho_pagina, False)
			posY += alto
			alto = 100
			ImprimirTexto(imptitle, 0, posY, alto, True, 10, 2, ancho_pagina, False)
			posY += alto + 3
		Else
			posY += 10
		End If

		Dim lapiz As New Pen(Color.Black, 1)
		DibujarLinea(grafico, lapiz, 20, posY, ancho_pagina - 40, posY)
		posY += 3
		alto = 0

		'encabezados de las columnas principales
		For Each col As ColumnLayout In total_columnas
			If Not col.IsGrouped Then
				Dim altoCol As Integer = 100
				ImprimirTexto(col.Column.HeaderText, col.X, posY, altoCol, True, 8, col.Justificado, col.Width, True)
				If altoCol > alto Then
					alto = altoCol
				End If
				If altoCol > 0 Then
					DibujarLinea(grafico, lapiz, col.X, posY, col.X, posY + alto)
				End If
			End If
		Next
		posY += alto
		alto = 0

		'encabezados de las columnas agrupadas
		For Each col As ColumnLayout In total_columnas
			If col.IsGrouped Then
				Dim altoCol As Integer = 100
				ImprimirTexto(col.Column.HeaderText, col.X, posY, altoCol, True, 8, col.Justificado, col.Width, True)
				If altoCol > alto Then
					alto = altoCol
				End If
				If altoCol > 0 Then
					DibujarLinea(grafico, lapiz, col.X, posY, col.X, posY + alto)
				End If
			End If
		Next
		posY += alto + 3
		DibujarLinea(grafico, lapiz, 20, posY, ancho_pagina - 40, posY)
		posY += 4

		' Resumes from the row that follows the last page break.
		For current_row = current_row To objetivo.RowCount - 1
			Dim fila As DataGridViewRow = objetivo.Rows(current_row)
			alto = 0
			' The last grid row, or any row whose default font is bold, counts as a total row:
			' printed bold, with grouped columns drawn on the main line at their own X.
			Dim esTotal As Boolean = (current_row = objetivo.RowCount - 1) Or (fila.DefaultCellStyle.Font IsNot Nothing AndAlso fila.DefaultCellStyle.Font.Bold)
			posY += 0

			For Each col As ColumnLayout In total_columnas
				If Not col.IsGrouped Or esTotal Then
					Dim negrita As Boolean = esTotal Or (fila.Cells(col.Column.Name).Style.Font IsNot Nothing AndAlso fila.Cells(col.Column.Name).Style.Font.Bold)
					Dim altoCelda As Integer = 100
					ImprimirTexto(fila.Cells(col.Column.Name).FormattedValue.ToString(), col.X, posY, altoCelda, negrita, 8, col.Justificado, col.Width - 1, False)
					If altoCelda > alto Then
						alto = altoCelda
					End If
				End If
			Next
			posY += alto
			alto = 0

			' Second line of grouped values, only for non-total rows; posY advances only if
			' something was drawn.
			Dim hayAgrupadas As Byte = 0
			For Each col As ColumnLayout In total_columnas
				If col.IsGrouped And Not esTotal Then
					Dim negrita As Boolean = esTotal Or (fila.Cells(col.Column.Name).Style.Font IsNot Nothing AndAlso fila.Cells(col.Column.Name).Style.Font.Bold)
					Dim altoCelda As Integer = 100
					ImprimirTexto(fila.Cells(col.Column.Name).FormattedValue.ToString(), col.X, posY, altoCelda, negrita, 8, col.Justificado, col.Width - 1, False)
					hayAgrupadas = 1
					If altoCelda > alto Then
						alto = altoCelda
					End If
				End If
			Next
			If hayAgrupadas = 1 Then
				posY += alto + 1
			End If

			' Checked after each row. The row just drawn stays on this page, so current_row steps
			' past it before returning with more pages pending.
			If posY + alto + 1 > alto_pagina - 30 + offsetY Then
				current_row += 1
				continua_impresion = True
				lapiz.Dispose()
				Return True
			End If
		Next

		' All rows done, so no more pages; current_row is left at RowCount until Print_PrintPage
		' resets it.
		continua_impresion = False
		lapiz.Dispose()
	End Function

	''' <summary>
	''' Measures the text inside an ancho × alto box, draws it at x,y plus the print offsets, and
	''' returns the drawn height in alto.
	''' </summary>
	Private Sub ImprimirTexto(ByVal texto As String, ByVal x As Integer, ByVal y As Integer, ByRef alto As Integer, ByVal negrita As Boolean, ByVal tamanio As Single, ByVal alineacion As Byte, ByVal ancho As Integer, ByVal esEncabezado As Boolean)
		Dim formato As StringFormat
		Dim fuente As Font
		With grafico
			formato = New StringFormat
			Dim area As SizeF
			Dim rect As Rectangle
			Dim medida As SizeF
			Dim tam As New Size(ancho, alto)
			area = tam
			If texto.Length = 0 Then
				texto = StringDecoder.GetString(-943718069)
			End If
			' A requested size of 8 selects the cached fonts, which are really singleLine points;
			' other sizes get a temporary font that is disposed at the end.
			If tamanio = 8 Then
				If negrita Then
					fuente = fuenteNegrita
				Else
					fuente = fuenteNormal
				End If
			Else
				fuente = New_Font(tamanio, negrita, False, False)
			End If
			medida = New SizeF
			formato.LineAlignment = StringAlignment.Near
			' 1 right-aligns and 2 centres; any other value keeps near alignment.
			If alineacion = 1 Then
				formato.Alignment = StringAlignment.Far
			ElseIf alineacion = 2 Then
				formato.Alignment = StringAlignment.Center
			End If
			Dim caracteres As Integer
			Dim lineas As Integer
			medida = .MeasureString(texto, fuente, area, formato, caracteres, lineas)
			' The rectangle is as tall as the measured text, so long text wraps within ancho up to
			' the alto limit.
			rect = New Rectangle(CInt(x + offsetX), CInt(y + offsetY), ancho, CInt(medida.Height))
			.DrawString(texto, fuente, Brushes.Black, rect, formato)
			alto = CInt(medida.Height)
			formato.Dispose()
			If tamanio <> 8 Then
				fuente.Dispose()
			End If
		End With
	End Sub

	Private Function New_Font(ByVal tamanio As Single, ByVal negrita As Boolean, ByVal cursiva As Boolean, ByVal subrayado As Boolean) As Font
		' Style flags are combined with Or; the size is in points.
		Return New Font(StringDecoder.GetString(-943713689), tamanio, CType(IIf(negrita, FontStyle.Bold, 0), FontStyle) Or CType(IIf(cursiva, FontStyle.Italic, 0), FontStyle) Or CType(IIf(subrayado, FontStyle.Underline, 0), FontStyle), GraphicsUnit.Point, CByte(0))
	End Function

	Private Sub DibujarLinea(ByVal g As Graphics, ByVal lapiz As Pen, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
		g.DrawLine(lapiz, x1 + offsetX, y1 + offsetY, x2 + offsetX, y2 + offsetY)
	End Sub

	Private Sub DibujarImagen(ByVal formato As celFormatoImpresion, ByVal imagen As Byte(), ByVal g As Graphics)
		g.DrawImage(AppGlobals.Functions.BytesImagen(imagen), formato.X + offsetX, formato.Y + offsetY, CSng(formato.Ancho), CSng(formato.Alto))
	End Sub

	Private Sub EventoAlImprimir(ByVal sender As Object, ByVal ev As Printing.PrintEventArgs)
		' BeginPrint fires once per job, before the first page. Preview and other actions take the
		' else branch and draw from the page corner with no offset.
		If ev.PrintAction = Printing.PrintAction.PrintToPrinter Then
			' When printing to a physical printer,  
			'we want the origin (0,0) of the Graphics object 
			'to coincide with the first printable point on the page, 
			'instead of the corner of the page. We find the pertinent 
			'PageSettings property and negate its value. We set dynamically
			'because it is only at print-time that we know for sure whether 
			'we are printing to screen or to printer.
			offsetX = -pd.DefaultPageSettings.HardMarginX
			offsetY = -pd.DefaultPageSettings.HardMarginY
		Else
			offsetX = 0.0
			offsetY = 0.0
		End If

	End Sub

	''' <summary>
	''' Print layout of one column: page X, scaled width, grouping flag, source column and 1-based
	''' Index in total_columnas.
	''' </summary>
	Private NotInheritable Class ColumnLayout
		Public Width As Integer
		Public X As Integer
		Public IsGrouped As Boolean
		Public Column As DataGridViewColumn
		Public Alignment As Byte
		Public Index As Integer

		Public Property Justificado As Byte
			Get
				Return Alignment
			End Get
			Set(ByVal value As Byte)
				' A value of 2 is stored as 0; every other value is kept as given.
				If value = 2 Then
					Alignment = 0
				Else
					Alignment = value
				End If
			End Set
		End Property
	End Class

End Class
