' Hosts one editor card per category of the active record, chosen through a drop-down, with a
' footer toolbar that switches between a locked view and an edit mode. LoadWindow is the entry
' point: it stores the active record, builds the toolbar once, then rebuilds the list and the
' cards and returns to view mode. Cards report edits through a callback that sets
' _hasPendingChanges. The edit button runs TrySelectPage, which saves the cards in order and stops
' at the first failure by selecting that card's category. Every control in pnlContenedorTarjetas
' is handled as a CaptureEditor.
Imports DrataLor.Estructuras

Public Class HostPanelControl
    Private mbolVisibleFiltros As Boolean, mstDocumentoActivo As String = String.Empty, mlngExpedienteActivo As Long
    ''' <summary>
    ''' _hasPendingChanges is set by the card callback and cleared on every switch of edit mode;
    ''' _isLoaded decides whether LoadWindow must lay out the view again.
    ''' </summary>
    Public _hasPendingChanges As Boolean, _isLoaded As Boolean = False
    ''' <summary>
    ''' prmlngExpActual becomes the TIT_TABLA filter for the category query; prmboVisible True
    ''' forces the layout reload even after the first load.
    ''' </summary>
    Public Sub LoadWindow(ByVal prmboVisible As Boolean, ByVal prmlngExpActual As Long)
        mlngExpedienteActivo = prmlngExpActual
        mbolVisibleFiltros = True

        'Si la vista ya está cargada no es preciso recolocar los elementos de la vista, 
        'sólo realizar el filtrado de los contenidos.
        If Not _isLoaded Or prmboVisible Then

            FormManager.Languages.CargarOpcionesVentana(Me, 2, GetFormKey(), False, True, Nothing, True, Nothing)

            FormManager.Functions.LimpiarVentana(Me)
            CargarBarraNavegacion()

        End If
        ' Cards and list are rebuilt on every call, even when the layout step is skipped.
        CargarContenidoTarjetas()
        MostrarControlesNavegacion(False)

        mbolVisibleFiltros = False
        _isLoaded = True
    End Sub
    ''' <summary>
    ''' True enters edit mode: the edit and refresh buttons are shown, the select button is hidden,
    ''' and the panel and cards are unlocked. False does the reverse.
    ''' </summary>
    Private Sub MostrarControlesNavegacion(ByVal prmboVisible As Boolean)
        Dim ctlTarjeta As CaptureEditor

        FormManager.Functions.BotonVisible(tlsPie, "btnEdicion", prmboVisible, False)
        FormManager.Functions.BotonVisible(tlsPie, "btnRefrescar", prmboVisible, False)

        FormManager.Functions.BotonVisible(tlsPie, "btnSeleccionDoc", Not prmboVisible, False)

        FormManager.Functions.BloquearVentana(pnlContenedorTarjetas, Not prmboVisible)
        ' Each control in the panel is cast to CaptureEditor, so any other control type here
        ' raises a cast error.
        For Each ctlTarjeta In pnlContenedorTarjetas.Controls
            ctlTarjeta.SetEditable(prmboVisible)
        Next

        ' Both modes reset the flag, so only edits made after this point count as pending.
        _hasPendingChanges = False

    End Sub
    Private Sub CargarBarraNavegacion()

        ' The buttons are added only while the toolbar is empty, so repeated loads don't duplicate
        ' them.
        If tlsPie.Items.Count = 0 Then

            FormManager.AddSeparator(tlsPie, "tlsSeparator1")

            FormManager.AddToolStripButton("", tlsPie, "btnSeleccionDoc", 4, "btnSeleccionDoc", "", 0, AddressOf GestorClick, 1)

            FormManager.AddToolStripButton("", tlsPie, "btnEdicion", 6, "btnEdicion", "", 0, AddressOf GestorClick, 1)

            FormManager.AddSeparator(tlsPie, "tlsSeparator2")

            FormManager.AddToolStripButton("", tlsPie, "btnRefrescar", 7, "btnRefrescar", "", 0, AddressOf GestorClick, 1)

        End If
    End Sub
    Private Sub GestorClick(sender As Object, e As System.EventArgs)
        Dim strNombreBoton As String

        ' Buttons are told apart by item name; a name not matched below is ignored.
        strNombreBoton = CType(sender, ToolStripItem).Name

        If strNombreBoton = "btnSeleccionDoc" Then

            BtnSeleccionDocClick()

        ElseIf strNombreBoton = "btnRefrescar" Then

            BtnRefrescarClick()

        ElseIf strNombreBoton = "btnEdicion" Then

            ' The result of the save is discarded here; on failure TrySelectPage has already
            ' selected the failing category.
            TrySelectPage()

        End If

    End Sub
    Private Sub BtnSeleccionDocClick()
        '@contexto: tlsPie, btnSeleccionDoc, Evento click

        MostrarControlesNavegacion(True)

    End Sub
    Private Sub BtnRefrescarClick()
        Dim objContenido As CaptureEditor
        ' Each card reloads its lines using the category id stored in its Tag, then the panel
        ' returns to view mode.
        For Each objContenido In pnlContenedorTarjetas.Controls
            objContenido.LoadLines(CLng(objContenido.Tag))
        Next
        MostrarControlesNavegacion(False)
    End Sub
    ''' <summary>
    ''' The key passed to the language loader in LoadWindow.
    ''' </summary>
    Public Function GetFormKey() As String
        Return "Contacto con el cliente/Reunión|Información básica del cliente"
    End Function
    ''' <summary>
    ''' Runs when the control is disposed, not at creation.
    ''' </summary>
    Private Sub UserControl_Initialize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Disposed
        cmbCategorias.Items.Clear()
    End Sub
    Public Function TrySelectPage() As Boolean
        Dim crlTarjeta As CaptureEditor, intCelda As Integer, objCelda As celValores

        ' With nothing pending there is nothing to save and the caller may go on.
        If Not _hasPendingChanges Then
            Return True
        End If

        ' TIT_VISIBLE of all categories is raised before saving, and every return below is
        ' preceded by exactly one matching decrement.
        FormManager.Connection.Ejecutar("UPDATE TIT_CATEGORIAS SET TIT_VISIBLE=TIT_VISIBLE+1", False)

        ' Cards are saved in panel order; the first failure stops the loop, so later cards stay
        ' unsaved.
        For Each crlTarjeta In pnlContenedorTarjetas.Controls
            If crlTarjeta.SaveChanges(CLng(crlTarjeta.Tag)) Then
                Continue For
            End If

            ' The list position includes the placeholder at index 0. A failing card with no
            ' matching item also returns False, leaving the selection as it is.
            intCelda = 0
            For Each objCelda In cmbCategorias.Items
                If objCelda.Indice = CLng(crlTarjeta.Tag) Then
                    ' Example: failing card Tag 17 found at list position 3 sets SelectedIndex 3,
                    ' which makes the selection handler show that card.
                    cmbCategorias.SelectedIndex = intCelda
                    FormManager.Connection.Ejecutar("UPDATE TIT_CATEGORIAS SET TIT_VISIBLE=TIT_VISIBLE-1", False)
                    Return False
                End If
                intCelda += 1
            Next
            FormManager.Connection.Ejecutar("UPDATE TIT_CATEGORIAS SET TIT_VISIBLE=TIT_VISIBLE-1", False)
            Return False
        Next

        FormManager.Connection.Ejecutar("UPDATE TIT_CATEGORIAS SET TIT_VISIBLE=TIT_VISIBLE-1", False)

        ' Only when all cards saved does the panel leave edit mode.
        MostrarControlesNavegacion(False)
        Return True
    End Function
    ''' <summary>
    ''' The list and its cards are rebuilt on every call: the cards of an earlier load are disposed.
    ''' </summary>
    Private Sub CargarContenidoTarjetas()
        Dim drwDocumento As DataRow
        Dim strInstruccion(4) As String
        Dim tbl_Datos As DataTable

        For Each ctlTarjeta As Control In pnlContenedorTarjetas.Controls.Cast(Of Control).ToArray()
            ctlTarjeta.Dispose()
        Next

        cmbCategorias.Items.Clear()
        ' Placeholder with Indice 0, which the selection handler ignores.
        cmbCategorias.Items.Add(New celValores(0, "Seleccione una categoría", String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))

        ' For record 12 this yields "SELECT * FROM TIT_CATEGORIAS WHERE TIT_TABLA=12 AND
        ' TIT_ORDEN<=5 ORDER BY TIT_ORDEN".
        strInstruccion(0) = "SELECT * FROM TIT_CATEGORIAS WHERE TIT_TABLA="
        strInstruccion(1) = CStr(mlngExpedienteActivo)
        strInstruccion(2) = " AND TIT_ORDEN<="
        strInstruccion(3) = CStr(5)
        strInstruccion(4) = " ORDER BY TIT_ORDEN"

        tbl_Datos = FormManager.Connection.Consultar(String.Concat(strInstruccion), True)

        Using tbl_Datos
            For Each drwDocumento In tbl_Datos.Rows

                ' The item text joins the visibility count and title, e.g. count 3 and title
                ' "Datos" show "3/Datos".
                cmbCategorias.Items.Add(New celValores(CLng(drwDocumento("TIT_ID")), CStr(drwDocumento("TIT_VISIBLE")) & "/" & CStr(drwDocumento("TIT_TITULO")), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))

                ' Old cards were disposed above, so this only skips a repeated TIT_ID within the
                ' same result: it gets a list entry but no second card.
                If pnlContenedorTarjetas.Controls.ContainsKey("tarjeta" & CStr(CLng(drwDocumento("TIT_ID")))) Then
                    Continue For
                End If

                Dim tjtEtiqueta As New CaptureEditor()
                With tjtEtiqueta
                    .LoadForParent(mlngExpedienteActivo)
                    .LoadLines(CLng(drwDocumento("TIT_ID")))
                    ' New cards start hidden; only the selection handler shows one.
                    .Hide()
                    .Name = "tarjeta" & CStr(CLng(drwDocumento("TIT_ID")))
                    .Dock = DockStyle.Fill
                    .Tag = CLng(drwDocumento("TIT_ID"))
                End With

                tjtEtiqueta.AddChangeCallback(AddressOf tarjeta_EditadoEnCurso)
                pnlContenedorTarjetas.Controls.Add(tjtEtiqueta)

            Next
        End Using
        cmbCategorias.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Does nothing before the first load; afterwards it detaches the edit callback from each card.
    ''' </summary>
    Public Sub SubscribeChanges()
        Dim crlTarjeta As CaptureEditor
        If Not _isLoaded Then
            Return
        End If

        For Each crlTarjeta In pnlContenedorTarjetas.Controls
            crlTarjeta.RemoveChangeCallback(AddressOf tarjeta_EditadoEnCurso)
        Next
    End Sub

    Private Sub tarjeta_EditadoEnCurso()
        _hasPendingChanges = True
    End Sub
    Private Sub EtiquetaClick(ByVal sender As String, ByVal prmIndice As Long, ByVal prmValor As Long)
    End Sub

    Private Sub cmbFiltros_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbCategorias.SelectedIndexChanged
        Dim ctlEtiqueta As Control

        ' No selection or the placeholder leaves card visibility unchanged.
        If cmbCategorias.SelectedIndex = -1 Then
            Return
        End If

        If CType(cmbCategorias.SelectedItem, celValores).Indice = 0 Then
            Return
        End If

        Dim lngExpedienteActivo As Long = CType(cmbCategorias.SelectedItem, celValores).Indice

        ' Exactly the card whose Tag equals the selected id is shown and all others are hidden.
        For Each ctlEtiqueta In pnlContenedorTarjetas.Controls
            If CLng(ctlEtiqueta.Tag) <> lngExpedienteActivo Then
                ctlEtiqueta.Hide()
                Continue For
            End If
            ctlEtiqueta.Show()
        Next ctlEtiqueta
    End Sub
End Class
