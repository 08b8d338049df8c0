''' <summary>
''' Edits two option rows for a record: a pre-invoice code with its checkbox, and a concept code
''' with two checkboxes. LoadOptions stores the plan code and sets up the window. LoadValues reads
''' each row into a text box, whose Tag holds the chosen code, and into the checkboxes. The buttons
''' open a shared selector whose callback, ConceptosSeleccionados, fills the matching text box. Each
''' user change notifies registered listeners and sets a dirty flag. SaveValues uses that flag to
''' decide whether to write both rows back.
''' </summary>
Public NotInheritable Class WindowOptionsControl

    ''' <summary>
    ''' While True, LoadValues is filling the checkboxes, so chk_CheckedChanged neither notifies
    ''' listeners nor marks unsaved changes.
    ''' </summary>
    Private mblnAsignando As Boolean = False
    ''' <summary>
    ''' Set by any user selection or checkbox change and cleared once SaveValues has written both
    ''' rows; while False, SaveValues writes nothing.
    ''' </summary>
    Private mblnCambiosFirmas As Boolean = False

    ''' <summary>
    ''' Kept by LoadOptions and read by LoadValues and CargarSelector, so LoadOptions must run
    ''' before either of them.
    ''' </summary>
    Private mlngCodigoPlan As Long

    ''' <summary>
    ''' Combined delegate of all listeners, invoked with no arguments after each user change;
    ''' Nothing when no listener is registered.
    ''' </summary>
    Private mdlgSeleccion As SelectionChangedHandler

    Public Sub New()
        MyBase.New()

        'Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Synchronized locks on the instance, so concurrent add and remove calls cannot overwrite each
    ''' other's result.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)> _
    Public Sub AddSelectionChangedHandler(ByVal dlgManejador As SelectionChangedHandler)

        mdlgSeleccion = CType([Delegate].Combine(mdlgSeleccion, dlgManejador), SelectionChangedHandler)

    End Sub

    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)> _
    Public Sub RemoveSelectionChangedHandler(ByVal dlgManejador As SelectionChangedHandler)

        ' Remove returns Nothing once the last handler is gone, which is why the raising code
        ' checks for Nothing before invoking.
        mdlgSeleccion = CType([Delegate].Remove(mdlgSeleccion, dlgManejador), SelectionChangedHandler)

    End Sub

    Public Sub LoadOptions(ByVal lngCodigoPlan As Long)

        mlngCodigoPlan = lngCodigoPlan

        FormManager.Languages.CargarOpcionesVentana(Me, 2, GetWindowName(), False, True, Nothing, True, Nothing)
        CargarIconos()

    End Sub

    Public Function GetWindowName() As String

        Return StringResolver.Decode(-2072614937)

    End Function

    Private Sub CargarIconos()

        ' Both buttons take the same image from the shared icon list.
        cmdConceptoGasto.Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))
        cmdConceptoGastoEliminar.Image = FormManager.Functions.IconosGeneral.Images(StringResolver.Decode(-2072621277))

    End Sub

    Public Sub SetWindowEnabled(ByVal blnHabilitar As Boolean)

        ' The helper takes a lock flag, so the enable flag is passed inverted.
        FormManager.Functions.BloquearVentana(Me, Not blnHabilitar)

    End Sub

    Public Sub LoadValues(ByVal lngCodigo As Long)

        ' The flag is cleared in Finally, so a failing query cannot leave the checkboxes
        ' permanently silenced.
        mblnAsignando = True
        Try
        ' Resetting both Tags to 0 and all boxes to False first means a missing row shows the
        ' empty state instead of the previous record's values.
        txtCtePrefact.Tag = 0
        txtConceptoGasto.Tag = 0
        ' Setting Checked raises chk_CheckedChanged, which ignores it while mblnAsignando is set.
        chkCteConv.Checked = False
        chkPrefactura.Checked = False
        chkFirmaElectronica.Checked = False

        ' This query and the next differ only in the byte value (39 here, 40 below). Only the
        ' first row is read; a null code column leaves Tag at 0.
        Using dtDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072593746) & lngCodigo & StringResolver.Decode(-2072622810) & 85 & StringResolver.Decode(-2072622838) & 4 & StringResolver.Decode(-2072622722) & CByte(39) & StringResolver.Decode(-2072595190), True)

            For Each drFila As DataRow In dtDatos.Rows

                If Not drFila.IsNull(StringResolver.Decode(-2072614484)) Then
                    txtCtePrefact.Tag = CLng(drFila(StringResolver.Decode(-2072614484)))
                    ' The code's two text columns are joined with "; ", the same format
                    ' ConceptosSeleccionados uses for a new selection.
                    txtCtePrefact.Text = CStr(drFila(StringResolver.Decode(-2072616119))) & "; " & CStr(drFila(StringResolver.Decode(-2072614497)))
                End If
                chkPrefactura.Checked = CByte(drFila(StringResolver.Decode(-2072623181))) = 1
                Exit For

            Next

        End Using

        ' This second row fills the concept field plus two checkboxes, chkFirmaElectronica and
        ' chkCteConv.
        Using dtDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072593746) & lngCodigo & StringResolver.Decode(-2072622810) & 85 & StringResolver.Decode(-2072622838) & 4 & StringResolver.Decode(-2072622722) & CByte(40) & StringResolver.Decode(-2072595190), True)

            For Each drFila As DataRow In dtDatos.Rows

                If Not drFila.IsNull(StringResolver.Decode(-2072614484)) Then
                    txtConceptoGasto.Tag = CLng(drFila(StringResolver.Decode(-2072614484)))
                    txtConceptoGasto.Text = CStr(drFila(StringResolver.Decode(-2072616119))) & "; " & CStr(drFila(StringResolver.Decode(-2072614497)))
                End If
                chkFirmaElectronica.Checked = CByte(drFila(StringResolver.Decode(-2072623181))) = 1
                chkCteConv.Checked = CByte(drFila(StringResolver.Decode(-2072623077))) = 1
                Exit For

            Next

        End Using
        Finally
            mblnAsignando = False
        End Try

        ' Reads the first plan row, so a row for mlngCodigoPlan must exist. Only Visible changes
        ' here, so no CheckedChanged is raised. A hidden chkCteConv still has its Checked value
        ' saved.
        Using dtPlan As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072592682) & mlngCodigoPlan, True)
            chkCteConv.Visible = CByte(dtPlan.Rows(0)(StringResolver.Decode(-2072591160))) = 1
        End Using

        ' Tag 0 means no code, either because there was no row or because the code was null; the
        ' field then shows the system placeholder text instead.
        If CLng(txtCtePrefact.Tag) = 0 Then
            txtCtePrefact.Text = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16)
        End If

        If CLng(txtConceptoGasto.Tag) = 0 Then
            txtConceptoGasto.Text = FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16)
        End If

    End Sub

    Public Function SaveValues(ByVal lngCodigo As Long) As Boolean

        ' With no user change since the last load or save, nothing is queried and the call
        ' succeeds.
        If Not mblnCambiosFirmas Then Return True

        ' The loop makes sure exactly one row exists before updating it. Extra rows are deleted,
        ' then the query is run again.
        Do

            Using dtDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & lngCodigo & StringResolver.Decode(-2072623350) & 85 & StringResolver.Decode(-2072623236) & CByte(39) & StringResolver.Decode(-2072623250) & 4, StringResolver.Decode(-2072623147), True, True)

                If dtDatos.Rows.Count > 1 Then

                    For intFila As Integer = 1 To dtDatos.Rows.Count - 1
                        ' Rows at index 1 and above are deleted by their code, keeping row 0. For
                        ' example, 3 rows lead to 2 deletes, a save, and a re-query that now
                        ' returns 1 row.
                        FormManager.Connection.Ejecutar(StringResolver.Decode(-2072595094) & CLng(dtDatos.Rows(intFila)(StringResolver.Decode(-2072614484))), False)
                    Next
                    FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
                    Continue Do

                End If

                Dim drFila As DataRow = Nothing

                If dtDatos.Rows.Count = 0 Then
                    ' A missing row is created with defaults and its key columns are set. Here
                    ' they are the record code, two fixed object types, and section
                    ' AlmacenProductoIncluido. The second loop uses section AlmacenPartes.
                    drFila = dtDatos.NewRow
                    dtDatos.Rows.Add(drFila)
                    FormManager.Connection.ValoresPredeterminados(dtDatos, drFila)
                    drFila(StringResolver.Decode(-2072623281)) = lngCodigo
                    drFila(StringResolver.Decode(-2072616119)) = DrataLor.Estructuras.dcTipoObjeto.AlmacenPartes
                    drFila(StringResolver.Decode(-2072623971)) = DrataLor.Estructuras.dcTipoObjeto.Almacen
                    drFila(StringResolver.Decode(-2072621564)) = DrataLor.Estructuras.tsSeccion.AlmacenProductoIncluido
                Else
                    drFila = dtDatos.Rows(0)
                End If

                ' A Tag of 0 is stored as is when nothing is selected.
                drFila(StringResolver.Decode(-2072622661)) = CLng(txtCtePrefact.Tag)
                drFila(StringResolver.Decode(-2072623181)) = IIf(chkPrefactura.Checked, 1, 0)
                ' This column is set to 1 on every save, for new and existing rows alike.
                drFila(StringResolver.Decode(-2072623977)) = 1
                FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)

            End Using

            Exit Do

        Loop

        ' Same pattern for the byte-40 row, which also stores chkCteConv.
        Do

            Using dtDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072623922) & lngCodigo & StringResolver.Decode(-2072623350) & 85 & StringResolver.Decode(-2072623236) & CByte(40) & StringResolver.Decode(-2072623250) & 4, StringResolver.Decode(-2072623147), True, True)

                If dtDatos.Rows.Count > 1 Then

                    For intFila As Integer = 1 To dtDatos.Rows.Count - 1
                        FormManager.Connection.Ejecutar(StringResolver.Decode(-2072595094) & CLng(dtDatos.Rows(intFila)(StringResolver.Decode(-2072614484))), False)
                    Next
                    FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)
                    Continue Do

                End If

                Dim drFila As DataRow = Nothing

                If dtDatos.Rows.Count = 0 Then
                    drFila = dtDatos.NewRow
                    dtDatos.Rows.Add(drFila)
                    FormManager.Connection.ValoresPredeterminados(dtDatos, drFila)
                    drFila(StringResolver.Decode(-2072623281)) = lngCodigo
                    drFila(StringResolver.Decode(-2072616119)) = DrataLor.Estructuras.dcTipoObjeto.AlmacenPartes
                    drFila(StringResolver.Decode(-2072623971)) = DrataLor.Estructuras.dcTipoObjeto.Almacen
                    drFila(StringResolver.Decode(-2072621564)) = DrataLor.Estructuras.tsSeccion.AlmacenPartes
                Else
                    drFila = dtDatos.Rows(0)
                End If

                drFila(StringResolver.Decode(-2072622661)) = CLng(txtConceptoGasto.Tag)
                drFila(StringResolver.Decode(-2072623181)) = IIf(chkFirmaElectronica.Checked, 1, 0)
                drFila(StringResolver.Decode(-2072623077)) = IIf(chkCteConv.Checked, 1, 0)
                drFila(StringResolver.Decode(-2072623977)) = 1
                FormManager.Connection.Guardar(StringResolver.Decode(-2072623147), True)

            End Using

            Exit Do

        Loop

        ' The flag is cleared only after both rows are saved. An exception in either block leaves
        ' it True, so a later call writes again.
        mblnCambiosFirmas = False
        Return True

    End Function

    Private Sub ctr_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdConceptoGastoEliminar.Click, cmdConceptoGasto.Click

        Dim strControl As String

        ' The option comes from the button that was clicked: cmdConceptoGastoEliminar, beside
        ' txtConceptoGasto, opens option 2 and cmdConceptoGasto, beside txtCtePrefact, option 1.
        strControl = CType(sender, Button).Name
        CargarSelector(If(sender Is cmdConceptoGastoEliminar, 2, 1), True)

    End Sub

    Private Sub CargarSelector(ByVal intOpcion As Integer, ByVal blnEliminar As Boolean)

        Dim Cols As New Collection, blnCancel As Boolean

        Cols = New Collection
        Select Case intOpcion

            Case 1

                ' The single entry has index 0 and the same placeholder text that LoadValues shows
                ' for an empty field. intOpcion is passed so the callback knows which field to
                ' fill.
                Cols.Add(New DrataLor.Estructuras.celValores(0, String.Empty, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                FormManager.General.SeleccionGeneral(Nothing, DrataLor.Estructuras.tsgTipoSeleccion.tsIngresos, mlngCodigoPlan, 0, CType(txtCtePrefact.Tag, Long), AddressOf ConceptosSeleccionados, True, intOpcion, String.Empty, Cols, 0, blnCancel, String.Empty, String.Empty, Me.FindForm, Nothing, False)

            Case 2

                Cols.Add(New DrataLor.Estructuras.celValores(0, String.Empty, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                FormManager.General.SeleccionGeneral(Nothing, DrataLor.Estructuras.tsgTipoSeleccion.tsIngresos, mlngCodigoPlan, 0, CType(txtConceptoGasto.Tag, Long), AddressOf ConceptosSeleccionados, True, intOpcion, String.Empty, Cols, 0, blnCancel, String.Empty, String.Empty, Me.FindForm, Nothing, False)

        End Select

        ' Entries are disposed and removed from the last one down, so Cols.Count stays a valid
        ' index on each pass.
        Do While Cols.Count > 0

            CType(Cols(Cols.Count), DrataLor.Estructuras.celValores).Dispose()
            Cols.Remove(Cols.Count)

        Loop
        Cols = Nothing

    End Sub

    Private Sub ConceptosSeleccionados(ByVal lngCodigo As Long, ByVal lngOpcion As Integer, ByVal lngColecciones As Collection, ByRef blnCancel As Boolean)

        Dim Cel As DrataLor.Estructuras.celValores, lvwControl As ListView

        ' An empty result changes no field, notifies no one, and leaves the dirty flag alone.
        If lngColecciones.Count = 0 Then Exit Sub

        ' Only the first entry is used: Indice becomes the Tag, and ColN(1) and ColN(2) become the
        ' text.
        Cel = CType(lngColecciones(1), DrataLor.Estructuras.celValores)
        lvwControl = Nothing

        Select Case lngOpcion

            Case 1

                txtCtePrefact.Text = Cel.ColN(1) & "; " & Cel.ColN(2)
                txtCtePrefact.Tag = Cel.Indice

            Case 2

                txtConceptoGasto.Text = Cel.ColN(1) & "; " & Cel.ColN(2)
                txtConceptoGasto.Tag = Cel.Indice

        End Select

        FormManager.Functions.DarFoco(lvwControl, False)

        ' The delegate is copied to a local first. A RemoveSelectionChangedHandler call between
        ' the check and Invoke then cannot make it Nothing, because delegates are immutable.
        Dim dlgSeleccion As SelectionChangedHandler = mdlgSeleccion
        If dlgSeleccion IsNot Nothing Then dlgSeleccion.Invoke()

        mblnCambiosFirmas = True

    End Sub

    Private Sub chk_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkCteConv.CheckedChanged, chkFirmaElectronica.CheckedChanged, chkPrefactura.CheckedChanged

        ' This skips the programmatic changes LoadValues makes, so loading a record neither fires
        ' listeners nor triggers a save.
        If mblnAsignando Then Exit Sub

        Dim dlgSeleccion As SelectionChangedHandler = mdlgSeleccion
        If dlgSeleccion IsNot Nothing Then dlgSeleccion.Invoke()

        mblnCambiosFirmas = True

    End Sub

    ''' <summary>
    ''' The handler takes no arguments, so listeners learn only that something changed and must read
    ''' the control's state themselves.
    ''' </summary>
    Public Delegate Sub SelectionChangedHandler()

End Class
