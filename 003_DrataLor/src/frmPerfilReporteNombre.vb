' Edits the name of a saved custom report profile and, for the user's own reports, its default
' flag. Cargar must run before the form is used. It stores the record index, report key, company
' and owning form, binds the field controls into campos, builds the toolbar and loads the existing
' row. Saving validates the fields and looks for another record with the same user, key, company
' and name, asking before overwriting it. It then passes the final index, name and flag to the
' owning form's GuardarReporte. Abierto and Cancelado tell the caller whether the form is still
' open and whether a save happened.
Imports MySql.Data.MySqlClient

Public Class frmPerfilReporteNombre

    Private indice As Long
    Private campos As Collection
    Private perfilReporte As frmPerfilreporte
    Private llaveReporte As String
    Private misReportes As Integer = 0
	Private empresa As Long

	Public Abierto As Boolean = True
	Public Cancelado As Boolean = True


	Public Sub New()
		' Double-buffered, user-drawn painting is set before the designer builds the controls.
		SetStyle(ControlStyles.DoubleBuffer Or _
				 ControlStyles.AllPaintingInWmPaint Or _
				 ControlStyles.UserPaint, True)

		UpdateStyles()

		InitializeComponent()
	End Sub

	Public Sub Cargar(ByVal mIndice As Long, ByVal mLlaveReporte As String, ByVal mPerfilReporte As frmPerfilreporte, _
					  ByVal mMisReportes As Integer, ByVal mEmpresa As Long)

		indice = mIndice
		empresa = mEmpresa
		misReportes = mMisReportes
		llaveReporte = mLlaveReporte

		perfilReporte = mPerfilReporte

		campos = New Collection
		UiHelpers.ApplyFormLayout(Me, 1, Nombre, False, True, campos, True, Nothing)

		CargarBarra()

		CargarValores()

	End Sub


	Private Sub CargarBarra()

		' Removes the " [Nuevo]" marker from the caption, since this form also edits existing
		' records.
		Text = Text.Replace(" [Nuevo]", String.Empty)

		AppUtilities.AddToolStripSeparator(tsBarra, "sbGuardar", String.Empty)

		UiHelpers.AddToolStripItem(String.Empty, CType(tsBarra, Control), "tbbGuardar", 6, "tbbGuardar", String.Empty, 0, AddressOf BarraBotonClick, Nothing, 1, Nothing)

		AppUtilities.AddToolStripSeparator(tsBarra, "sbCancelar", String.Empty)

		UiHelpers.AddToolStripItem(String.Empty, CType(tsBarra, Control), "tbbCancelar", 7, "tbbCancelar", String.Empty, 0, AddressOf BarraBotonClick, Nothing, 1, Nothing)

		' The default checkbox is shown only when misReportes is 1.
		chkPredeterminado.Visible = (misReportes = 1)

	End Sub

	Protected Sub BarraBotonClick(ByVal sender As Object, ByVal e As System.EventArgs)

		Select Case CType(sender, ToolStripItem).Name

			Case "tbbGuardar"
				btGuardarClick()

			Case "tbbCancelar"
				Me.Close()

		End Select


	End Sub

	Private Sub CargarValores()

		' An index of 0 means a new record, so the fields are blanked instead of read from the
		' table.
		If indice = 0 Then
			txNombre.Text = String.Empty
			chkPredeterminado.Checked = False
		Else


			Using Ador As DataTable = AppUtilities.Connection.Consultar("SELECT * FROM Perfil_Reportes_Personalizados WHERE Indice=" & indice, True)

				Call AppUtilities.Connection.CargarCamposVentana(Me, campos, Ador, "Vw_Perfil_Reportes_Personalizados", False)

			End Using

		End If

	End Sub

	Public ReadOnly Property Nombre() As String
		Get
			Return "PerfilReporteNombre"
		End Get
	End Property

	Private Sub frmPerfilReporteNombre_Formclosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		Abierto = False

		' Empties the field bindings built in Cargar when the form closes.
		campos.Clear()

	End Sub

	Private Function ValidarCampos() As Boolean

		Dim Valida As Estructuras.ValidacionCampo = AppUtilities.Connection.ValidarCamposVentana(Me, campos, "Vw_Perfil_Reportes_Personalizados", False)

		If Not Valida.Valido Then

			MsgBox(DataQueries.PadStringToLength("567", Valida.MensajeError), MsgBoxStyle.Information, AppUtilities.CurrentUserName)

			AppUtilities.StartFocusTimer(Valida.Objeto, True)

			Return False

		End If

		' Concatenated pieces form the duplicate-name query; Indice<> excludes the record
		' currently being edited.
		Dim SQL(9) As String

		SQL(0) = "SELECT Indice FROM Perfil_Reportes_Personalizados WHERE Usuario="
		SQL(1) = SecurityProbe.CurrentUser.ID
		SQL(2) = " AND llave_reporte="
		SQL(3) = "'" & MySqlHelper.EscapeString(llaveReporte) & "'"
		SQL(4) = " AND Lower(nombre)="
		' The name is lowercased and compared with Lower(nombre), so "Ventas" and "VENTAS" count
		' as duplicates.
		SQL(5) = "'" & MySqlHelper.EscapeString(Me.txNombre.Text.ToLower) & "'"
		SQL(6) = " AND Empresa = "
		SQL(7) = empresa
		SQL(8) = " AND Indice<>"
		SQL(9) = indice

		Using xAdo As DataTable = AppUtilities.Connection.Consultar(String.Concat(SQL), True)

			If xAdo.Rows.Count > 0 Then

				If MsgBox(AppUtilities.GetMessage(Nombre, "1200", 1, String.Empty), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, AppUtilities.CurrentUserName) = MsgBoxResult.No Then
					Return False
				End If

				' After the user confirms, the index switches to the existing duplicate, so the
				' save overwrites that record.
				indice = xAdo.Rows(0)("Indice")

			End If

		End Using

		Return True

	End Function

	Private Function btGuardarClick() As Boolean

		If Not ValidarCampos() Then Return False

		' The checkbox is passed as 1 or 0.
		perfilReporte.GuardarReporte(indice, txNombre.Text, IIf(chkPredeterminado.Checked, 1, 0))

		' Cancelado becomes False only here; closing through tbbCancelar leaves it True.
		Cancelado = False

		Close()

		Return True


	End Function

	Private Sub txNombre_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txNombre.TextChanged

		' Restricts the name box to text input of at most 50 characters.
		AppUtilities.FormatTextBoxInput(txNombre, Estructuras.tvTipoCampo.Texto, 50, False)

	End Sub

End Class
