' Builds a vertical menu of configuration sections for one item, where each section is a clickable
' label paired with a PageNavigator of pages. SetItem stores the item, starts a fresh keyed
' collection and creates the sections, whose constructors add themselves to that collection and to
' MainPanel; ClearSections disposes them again. A click or one of the public selection methods
' marks one section active, hosts its navigator in FormManager.Home.TabStripPanel and raises
' NuevaOpcionPrincipal. Page picks in a navigator are forwarded through the same event with ItemId
' appended.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class SectionListControl
	Inherits System.Windows.Forms.UserControl

#Region "Listado de Opciones"
	''' <summary>
	''' Sections are keyed by their Key string. A duplicate key would make Collection.Add throw, so
	''' each section ID can be created only once per item.
	''' </summary>
	Private tblOpciones As Microsoft.VisualBasic.Collection

	Public ItemId As Long
	Public Title As String
	Public Subtitle As String
	''' <summary>
	''' Grows by 26 for each section created: the 16 fixed sections give 416, and all 4 conditional
	''' ones raise it to 520.
	''' </summary>
	Public ContentHeight As Integer = 0

#Region "Codigo Generado por el Diseñador de Windows Forms "
	Public Sub New()
		MyBase.New()

		'El Diseñador de Windows Forms requiere esta llamada.
		InitializeComponent()

	End Sub
#End Region
#End Region

	Public Sub SetItem(ItemId As Long, Title As String, Subtitle As String)
		Me.ItemId = ItemId
		Me.Title = Title
		Me.Subtitle = Subtitle

		' Each SectionItem constructor adds itself here, so the collection must exist before
		' Cargar_Opciones runs.
		tblOpciones = New Microsoft.VisualBasic.Collection

		Me.MainPanel.SuspendLayout()
		Cargar_Opciones()
		Me.MainPanel.ResumeLayout()
	End Sub

	Public Function GetMessageKey() As String
		Return "frmConfiguracion"
	End Function

	Public Sub ClearSections()
		Me.MainPanel.SuspendLayout()
		' The loop ends only because SectionItem.Dispose removes the item from tblOpciones; each
		' pass disposes whatever is currently the last item.
		Do While (tblOpciones.Count > 0)
			CType(tblOpciones.Item(tblOpciones.Count), SectionItem).Dispose()
		Loop
		ContentHeight = 0
		Me.MainPanel.ResumeLayout()
	End Sub

	''' <summary>
	''' Each constructor registers its own section, so the returned reference is discarded, and
	''' creation order is display order. Sections 24, 25 and 13 exist only when auditing is enabled,
	''' and section 23 only when export, cache or license checking is on.
	''' </summary>
	Private Sub Cargar_Opciones()
		Dim itmPrincipal As SectionItem
		itmPrincipal = New SectionItem(14, Me, String.Empty)
		itmPrincipal = New SectionItem(5, Me, String.Empty)
		itmPrincipal = New SectionItem(6, Me, String.Empty)
		itmPrincipal = New SectionItem(7, Me, String.Empty)
		itmPrincipal = New SectionItem(8, Me, String.Empty)
		itmPrincipal = New SectionItem(12, Me, String.Empty)
		itmPrincipal = New SectionItem(9, Me, String.Empty)
		itmPrincipal = New SectionItem(10, Me, String.Empty)
		itmPrincipal = New SectionItem(11, Me, String.Empty)
		itmPrincipal = New SectionItem(15, Me, String.Empty)
		itmPrincipal = New SectionItem(16, Me, String.Empty)
		itmPrincipal = New SectionItem(17, Me, String.Empty)
		If (SessionManager.EnableAudit = True) Then itmPrincipal = New SectionItem(24, Me, String.Empty)
		If (SessionManager.EnableAudit = True) Then itmPrincipal = New SectionItem(25, Me, String.Empty)
		itmPrincipal = New SectionItem(18, Me, String.Empty)
		itmPrincipal = New SectionItem(19, Me, String.Empty)
		itmPrincipal = New SectionItem(20, Me, String.Empty)
		If (SessionManager.EnableAudit = True) Then itmPrincipal = New SectionItem(13, Me, String.Empty)
		If (SessionManager.AllowExport = True Or SessionManager.UseCache = True Or SessionManager.CheckLicense = True) Then itmPrincipal = New SectionItem(23, Me, String.Empty)
		itmPrincipal = New SectionItem(22, Me, String.Empty)
	End Sub

#Region "Eventos"
	Public Delegate Sub SelectionHandler(strClave As String, lngOpcionID As Long, lngItemID As Long)

	Public Event NuevaOpcionPrincipal As SelectionHandler
	Public Sub AddSelectionListener(ByVal handler As SelectionHandler)
		AddHandler NuevaOpcionPrincipal, handler
	End Sub
	Private Sub Generar_NuevaOpcionPrincipal(handleritem As String, opcionID As Long)
		' Lets pending messages run before the wait cursor is set on the host form. Afterwards the
		' cursor goes back to Default, not to whatever it was before.
		Application.DoEvents()
		If (Me.FindForm() IsNot Nothing) Then Me.FindForm().Cursor = Cursors.WaitCursor
		RaiseEvent NuevaOpcionPrincipal(handleritem, opcionID, ItemId)
		If (Me.FindForm() IsNot Nothing) Then Me.FindForm().Cursor = Cursors.Default
	End Sub
#End Region

#Region "Procesos Públicos"
	Public Sub DeselectAll()
		Dim tblOpcion As SectionItem
		For Each tblOpcion In tblOpciones
			tblOpcion.SetSelected(False)
		Next
	End Sub

	''' <summary>
	''' Re-applies the current selection: the active section re-hosts its navigator, announces
	''' itself and reselects its current page. With no active section, the ListadoCONFIGURACION key
	''' is raised with option 0.
	''' </summary>
	Public Sub SelectItem()
		Dim bolActivado As Boolean = False
		Dim tblOpcion As SectionItem
		For Each tblOpcion In tblOpciones
			If (tblOpcion.IsSelected() = True) Then
				tblOpcion.SetSelected(True)
				RaiseEvent NuevaOpcionPrincipal(tblOpcion.Key, tblOpcion.SectionId, ItemId)
				tblOpcion._content.SelectCurrent()
				bolActivado = True
			Else
				tblOpcion.SetSelected(False)
			End If
		Next
		If (bolActivado = False) Then RaiseEvent NuevaOpcionPrincipal(CTES_MENU.ListadoCONFIGURACION, 0, ItemId)
	End Sub

	''' <summary>
	''' Acts only on the first active section found and does nothing when none is active;
	''' ConfirmSelected does the same but moves back instead.
	''' </summary>
	Public Sub AcceptItem()
		Dim tblOpcion As SectionItem
		For Each tblOpcion In tblOpciones
			If (tblOpcion.IsSelected() = True) Then
				tblOpcion._content.SelectNext()
				Exit Sub
			End If
		Next
	End Sub

	Public Sub ConfirmSelected()
		Dim tblOpcion As SectionItem
		For Each tblOpcion In tblOpciones
			If (tblOpcion.IsSelected() = True) Then
				tblOpcion._content.SelectPrevious()
				Exit Sub
			End If
		Next
	End Sub
#End Region

#Region "Item Principal"
	Private NotInheritable Class SectionItem : Implements IDisposable
		Private itmCtl As SectionListControl
		Private disposedValue As Boolean = False
		Private pnlItem As Panel
		Private lblItem As Label
		Private Active As Boolean
		Public _content As PageNavigator
		Public SectionId As Integer
		Public Key As String

#Region "Procedimientos Públicos"
		Public Sub New(intItem As Integer, itmCtl As SectionListControl, Optional strNombre As String = "")
			SectionId = intItem
			Me.itmCtl = itmCtl
			' For section 5 on item 3 the key is TITULO & "5_3". The label, the panel and the
			' navigator all take it as their Name, which SetSelected relies on.
			Key = CTES_MENU.TITULO & CStr(SectionId) & "_" & CStr(itmCtl.ItemId)
			If (strNombre.Length = 0) Then
				' An empty name is replaced by the title text for this section ID from the
				' frmConfiguracion messages.
				strNombre = FormManager.Languages.MensajePantallaReferencia(itmCtl.GetMessageKey(), CTES_MENU.TITULO, intItem, String.Empty)
			End If

			Const lngAltoFuente As Integer = 26

			pnlItem = New Panel() : lblItem = New Label()

			With lblItem
				.Dock = DockStyle.Top
				.Font = FormManager.Variables.FuenteSistemaMenuNormal
				.Text = StrDup(2, " "c) & strNombre
				.TextAlign = ContentAlignment.MiddleLeft
				.BackColor = Color.White
				.ForeColor = Color.Black
				.Height = lngAltoFuente
				.Name = Key
				.Padding = New Padding(0, 2, 0, 2)
				.AutoEllipsis = True
			End With
			pnlItem.Controls.Add(lblItem)

			With pnlItem
				.Padding = New Padding(10, 0, 0, 0)
				.BackColor = Color.Transparent
				.Dock = DockStyle.Top
				.Name = Key
				.AutoSize = True
			End With
			' With Dock Top, bringing each new panel to the front docks it below the earlier ones,
			' which keeps the sections in creation order from top to bottom.
			itmCtl.MainPanel.Controls.Add(pnlItem) : pnlItem.BringToFront()

			AddHandler lblItem.Click, AddressOf item_Click
			AddHandler pnlItem.Click, AddressOf item_Click

			itmCtl.tblOpciones.Add(Me, Key)
			itmCtl.ContentHeight += lngAltoFuente

			' The navigator is never placed in MainPanel; it appears only inside TabStripPanel,
			' and only while this section is selected.
			_content = New PageNavigator()
			With _content
				.Name = Key
				.AutoSize = True
				.LoadPages(itmCtl.ItemId, SectionId)
				.Dock = DockStyle.Top
			End With
			_content.AddSelectionListener(New PageNavigator.PageSelectedHandler(AddressOf Pagina_Seleccionada))
		End Sub
#End Region

#Region "Procedimientos Privados"
		Protected Sub Dispose(disposing As Boolean)
			' Removing the key from the owner first is what lets the ClearSections loop end. The
			' pnlItem check and disposedValue make any later call do nothing.
			If (Not disposedValue AndAlso pnlItem IsNot Nothing) Then
				itmCtl.tblOpciones.Remove(Key)
				RemoveHandler lblItem.Click, AddressOf item_Click
				RemoveHandler pnlItem.Click, AddressOf item_Click
				pnlItem.SuspendLayout()
				pnlItem.Controls.Remove(lblItem)
				lblItem.Dispose()
				lblItem = Nothing
				itmCtl.MainPanel.Controls.Remove(pnlItem)
				pnlItem.Dispose()
				pnlItem = Nothing
				_content.RemoveSelectionListener(New PageNavigator.PageSelectedHandler(AddressOf Pagina_Seleccionada))
				_content.DisposeEntries()
				_content.Dispose()
				_content = Nothing
			End If
			disposedValue = True
		End Sub

		Private Sub Pagina_Seleccionada(strClave As String, lngOpcionID As Long)
			itmCtl.Generar_NuevaOpcionPrincipal(strClave, lngOpcionID)
		End Sub

		Private Sub item_Click(sender As Object, e As EventArgs)
			Dim itmOpcion As SectionItem
			' Every section, including this one, is updated, so only the clicked section stays
			' active and only its navigator is hosted.
			For Each itmOpcion In itmCtl.tblOpciones
				If (itmOpcion.Key = Key) Then
					itmOpcion.SetSelected(True)
				Else
					itmOpcion.SetSelected(False)
				End If
			Next

			'Disparar la Acción correspondiente a la tecla
			itmCtl.Generar_NuevaOpcionPrincipal(Key, SectionId)
			_content.SelectCurrent()
		End Sub
#End Region

		Public Sub Dispose() Implements IDisposable.Dispose
			Dispose(True)
			GC.SuppressFinalize(Me)
		End Sub

		Public Function IsSelected() As Boolean
			Return Active
		End Function

		''' <summary>
		''' Selecting replaces whatever control sits at index 0 of TabStripPanel with this
		''' navigator, on the assumption that one control is hosted at a time. Deselecting removes
		''' the navigator only when a control named Key is present there.
		''' </summary>
		Public Sub SetSelected(intActive As Boolean)
			Active = intActive
			If (intActive) Then
				lblItem.BackColor = FormManager.Colors.FondoSeleccionSecundaria
				lblItem.Font = FormManager.Variables.FuenteSistemaMenuNormalNegrita
				lblItem.ForeColor = Color.White
				If (FormManager.Home.TabStripPanel.Controls.Count > 0) Then
					FormManager.Home.TabStripPanel.Controls.Remove(FormManager.Home.TabStripPanel.Controls(0))
				End If
				FormManager.Home.TabStripPanel.Controls.Add(_content)
				_content.SetWidth(FormManager.Home.TabStripPanel.Width)
			Else
				lblItem.BackColor = Color.White
				lblItem.Font = FormManager.Variables.FuenteSistemaMenuNormal
				lblItem.ForeColor = Color.Black
				If (FormManager.Home.TabStripPanel.Controls.ContainsKey(Key)) Then
					FormManager.Home.TabStripPanel.Controls.Remove(_content)
				End If
			End If
		End Sub
	End Class
#End Region
End Class
