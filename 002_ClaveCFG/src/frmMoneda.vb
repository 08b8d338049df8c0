''' <summary>
''' Edits a single currency record: its fiscal code, a flag icon picked from a list, a number of
''' digits and a rounding setting. It also writes a history row whenever the digits are saved.
''' Loading runs Cargar → Contenido(0), and each tab click runs Contenido then Dato, which reads the
''' record once and locks the tab. Edits set the record list's flag for id 1. Guardar needs that
''' flag, runs ValidarDatos before GuardarDato, then clears it. Cancelar uses the same flag to
''' reload the stored values.
''' </summary>
Public Class frmMoneda
	Inherits frmDatos

	Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
		MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)
		' Index 0 builds the toolbar, adds the rounding menu option only while the record list is
		' empty, and starts the fiscal catalog with "MEX" in read-only mode.
		Contenido(0)
		TerminarCarga()
		TituloVentana(NombreTextBox)
	End Sub

	Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
		' Cargando stays True while the tab is filled, so selecting the stored flag item does not
		' go through PanelClick and mark the record as changed.
		Cargando = True
		Contenido(IndiceContenido)
		Dato(IndiceContenido)

		Select Case IndiceContenido
			Case 1
				' Flags can only be picked while the form is in edit mode.
				CurrencyListView.Enabled = GuardarVisible
		End Select

		Cargando = False
		MyBase.FichaClick(mBoton, IndiceContenido)
	End Sub

	Private Sub Contenido(ByVal IndiceContenido As Long)
		If IndiceContenido = 0 Then
			BotonGeneral(ToolBar)
			If GetRecordList().GetItemCount() = 0 Then
				AgregarMenuConfig("Redondear", 1, 1)
			End If
			CatalogoFiscal.Iniciar(Connection, "MEX")
			MostrarGuardar(False)

		ElseIf Not GetRecordList().IsEnabledById(IndiceContenido) Then
			GetRecordList().SetEnabledById(IndiceContenido, True)

			Select Case IndiceContenido
				Case 1
					If CurrencyListView.Items.Count = 0 Then
						CurrencyListView.SmallImageList = Functions.IconosBandera
						CurrencyListView.Items.Add("Afganistan", "Afganistan", "Afganistan")
						CurrencyListView.Items.Add("Alemania", "Alemania", "Alemania")
						CurrencyListView.Items.Add("Argentina", "Argentina", "Argentina")
						CurrencyListView.Items.Add("Australia", "Australia", "Australia")
						CurrencyListView.Items.Add("Bélgica", "Bélgica", "Bélgica")
						CurrencyListView.Items.Add("Brasil", "Brasil", "Brasil")
						CurrencyListView.Items.Add("Bulgaria", "Bulgaria", "Bulgaria")
					End If
			End Select
		End If
	End Sub

	Public Overrides Sub GeneralHabilitado(ByVal Valor As Boolean) Handles CatalogoFiscal.GeneralHabilitado
		MyBase.GeneralHabilitado(Valor)
	End Sub

	Private Sub Dato(ByVal IndiceContenido As Long)
		' A locked tab already shows its data, so it is not reloaded until Guardar or Cancelar
		' unlocks it.
		If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub

		' A new record gets a blank form, unflagged and locked, with saving enabled.
		If Nuevo Then
			Contenido(1)
			FechaLabel.Text = "Ninguno"
			CurrencyListView.SelectedItems.Clear()
			ValorLabel.Show()
			ValorTextBox.Show()
			CatalogoFiscal.CodigoFiscal = String.Empty
			GetRecordList().SetFlaggedById(1, False)
			GetRecordList().SetLockedById(1, True)
			MostrarGuardar(True)
		Else
			Select Case IndiceContenido
				Case 1
					Using mDatos As DataTable = Connection.Consultar("Id_St_Moneda=" & Indice, True)
						Connection.CargarCamposVentana(Me, Campos, mDatos, "Id", False)
						With mDatos.Rows(0)
							CatalogoFiscal.CodigoFiscal = CStr(.Item("Cl_St_Moneda"))
							FechaLabel.Text = Format(CDate(mDatos.Rows(0).Item("Fh_St_Moneda_UltAct")), "dd/MM/yyyy HH:mm")
							' If no item matches the stored key, mItem is Nothing and no flag
							' stays selected.
							Dim mItem As ListViewItem = CurrencyListView.Items(CStr(.Item("Ic_St_Moneda")))
							If mItem IsNot Nothing Then
								mItem.Selected = True
								mItem.EnsureVisible()
							End If
							ValorTextBox.Text = Functions.Formato(.Item("St_Moneda_Digitos"), DrataLor.Estructuras.tvTipoCampo.vTexto, 6, True, False)
							' A rounding value of 1 hides the digits input, which matches
							' GuardarDato skipping digits and history for rounding records.
							If CByte(.Item("Cl_St_Moneda_Redondeo")) = 1 Then
								ValorLabel.Hide()
								ValorTextBox.Hide()
							End If
						End With
					End Using
			End Select
			AmountInWordsLabel.Text = Functions.CantidadLetra(0D, SingularNameTextBox.Text, PluralNameTextBox.Text, CentsNameTextBox.Text)
			GetRecordList().SetFlaggedById(IndiceContenido, False)
			GetRecordList().SetLockedById(IndiceContenido, True)
		End If
	End Sub

	Protected Overrides Function Guardar() As Boolean
		' A new record with no edits is not saved.
		If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Return False
		If Not ValidarDatos(1) Then Return False
		If Not GuardarDato(1) Then Return False
		If Nuevo Then
			Indice = 0
			' After a new record is inserted, the window is cleared and tab 1 is unlocked and
			' reloaded, so a fresh blank record is ready for entry.
			Functions.LimpiarVentana(Me)
			GetRecordList().SelectByNumber(1)
			GetRecordList().SetLockedById(1, False)
			Dato(1)
		Else
			MostrarGuardar(False)
		End If
		GetRecordList().SetFlaggedById(1, False)
		Return MyBase.Guardar()
	End Function

	Private Function ValidarDatos(ByVal IndiceDato As Long) As Boolean
		' Validation runs only when something was edited.
		If Not GetRecordList().IsFlaggedById(IndiceDato) Then Return True
		Dim mValidacion As DrataLor.Estructuras.ValidacionCampo
		Select Case IndiceDato
			Case 1
				mValidacion = Connection.ValidarCamposVentana(Me, Campos, "Id", False)
				If Not mValidacion.Valido Then
					GetRecordList().SelectByNumber(mValidacion.IndiceContenido)
					MsgBox(Variables.MostrarSistema("MensajeCapturaObligatorio", CInt(mValidacion.MensajeError)), MsgBoxStyle.Information, "Sistema")
					Functions.DarFoco(mValidacion.Objeto, True)
					Return False
				End If
				' GuardarDato reads SelectedItems(0), so this check must run before it.
				If CurrencyListView.SelectedItems.Count = 0 Then
					MsgBox(Languages.MensajePantallaReferencia(Nombre, "St_Moneda", 2, String.Empty), MsgBoxStyle.Information, "Sistema")
					Functions.DarFoco(CurrencyListView, True)
					Return False
				End If
				If CatalogoFiscal.CodigoFiscal = String.Empty Then Functions.DarFoco(CatalogoFiscal, False) : Return False
		End Select
		Return True
	End Function

	Private Function GuardarDato(ByVal IndiceDato As Long) As Boolean
		If Not GetRecordList().IsFlaggedById(IndiceDato) Then Return True
		Dim Campo As DataRow, CampoTra As DataRow

		Select Case IndiceDato
			Case 1
				' Single quotes are doubled, so the code O'X is sent as 'O''X'. Passing Indice
				' makes the check ignore the record being edited.
				If Connection.Duplicado("St_Moneda.Cl_St_Moneda='" & CatalogoFiscal.CodigoFiscal.Replace("'", "''") & "' AND Id_St_Empresa=" & Empresa, Indice) Then
					MsgBox(Languages.MensajePantallaReferencia(Nombre, "St_Moneda", 1, String.Empty), MsgBoxStyle.Information, "Sistema")
					Functions.DarFoco(CatalogoFiscal, True)
					Return False
				End If
				Using mDatos As DataTable = Connection.Consultar("Id_St_Moneda=" & Indice, "St_Moneda", True, True)
					If Nuevo Then
						' New rows start with zero digits and rounding off, so the digits branch
						' below runs for them.
						Campo = mDatos.NewRow : mDatos.Rows.Add(Campo) : Campo.Item("Id_St_Empresa") = Empresa : Campo.Item("Fh_St_Moneda_UltAct") = Now : Campo.Item("St_Moneda_Digitos") = 0 : Campo.Item("Cl_St_Moneda_Redondeo") = 0
					Else
						Campo = mDatos.Rows(0) : Campo.Item("Fh_St_Moneda_UltAct") = Now
					End If
					Campo.Item("Cl_St_Moneda") = CatalogoFiscal.CodigoFiscal
					Campo.Item("Ic_St_Moneda") = CurrencyListView.SelectedItems(0).ImageKey
					Campo.Item("St_Moneda_Activo") = 1
					' Window fields are copied in after the fixed columns above are set.
					Connection.GuardarCamposVentana(Me, Campos, mDatos, "Id", False)
					If CByte(Campo.Item("Cl_St_Moneda_Redondeo")) = 0 Then Campo.Item("St_Moneda_Digitos") = Functions.FormatoValor(ValorTextBox, DrataLor.Estructuras.tvTipoCampo.vTexto, 6)
					Connection.Guardar("St_Moneda", True)

					' The id is read after saving, so a new row's generated id becomes the current
					' Indice.
					Indice = CLng(Campo.Item("Id_St_Moneda"))
					ActualizarListaDatos(Indice, CatalogoFiscal.CodigoFiscal, NombreTextBox.Text, String.Empty, String.Empty, String.Empty, String.Empty)
					If CByte(Campo.Item("Cl_St_Moneda_Redondeo")) = 0 Then
						' Each save of a record without rounding adds a new Tra_Moneda row with
						' the time, code and digits.
						Using mDatosTra As DataTable = Connection.Consultar("Id_Tra_Moneda, Fh_Tra_Moneda", "Tra_Moneda", False, True)
							CampoTra = mDatosTra.NewRow : mDatosTra.Rows.Add(CampoTra)
							CampoTra.Item("Id_St_Empresa") = Empresa
							CampoTra.Item("Fh_Tra_Moneda") = Now
							CampoTra.Item("Cl_St_Moneda") = CatalogoFiscal.CodigoFiscal
							CampoTra.Item("St_Moneda_Digitos") = Functions.FormatoValor(ValorTextBox, DrataLor.Estructuras.tvTipoCampo.vTexto, 6)
							Connection.Guardar("Tra_Moneda", True)
						End Using
					End If
				End Using
		End Select
		Return True
	End Function

	Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
		Select Case IndiceContenido
			Case 1
				Functions.DarFoco(CatalogoFiscal, False)
		End Select
		MostrarGuardar(True)
	End Sub

	Protected Overrides Sub Cancelar()
		' Only an edited record is reloaded, which throws away the edits.
		If GetRecordList().IsFlaggedById(1) Then GetRecordList().SetLockedById(1, False) : Dato(1)
		MostrarGuardar(False)
	End Sub

	Private Sub PanelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CurrencyListView.SelectedIndexChanged
		' Selection changes are ignored before loading finishes, while data is being filled, and
		' when the form is inactive.
		If Not Cargado Or Cargando Or Not Activado Then Exit Sub
		If GuardarVisible Then
			GetRecordList().SetFlaggedById(1, True)
			' The list's background is set back to the window's standard color.
			CurrencyListView.BackColor = Colors.FondoVentana(False)
		End If
	End Sub

	Protected Overrides Sub Texto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
		If Not Cargado Then Exit Sub
		With CType(sender, TextBox)
			If .Name = "ImporteTextBox" Then
				' Val reads the leading number, so "12abc" gives 12 and text that is not a number
				' gives 0.
				AmountInWordsLabel.Text = Functions.CantidadLetra(CDec(Val(.Text)), SingularNameTextBox.Text, PluralNameTextBox.Text, CentsNameTextBox.Text)
			Else
				MyBase.Texto_TextChanged(sender, e)
			End If
		End With
	End Sub

	Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
		MyBase.MostrarGuardar(Valor)
		' The digits box and the fiscal catalog follow the same edit state as the save button.
		ValorTextBox.Enabled = Valor
		CatalogoFiscal.MostrarGuardar(Valor)
	End Sub

	Private Sub CatalogoFiscalModificado(ByVal sender As Object, ByVal Evento As Boolean) Handles CatalogoFiscal.Modificado
		GetRecordList().SetFlaggedById(1, True)
		' An Enter keystroke is sent to the focused control after the fiscal code changes.
		System.Windows.Forms.SendKeys.Send("{ENTER}")
	End Sub
End Class
