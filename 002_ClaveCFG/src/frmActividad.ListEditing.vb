' Handles the list-editing and housekeeping events of the activity form. A numeric list selector
' picks which list to remove entries from or reorder. Other handlers open the linked documentation
' control, guard checkbox edits, insert an option into the note text, and clean up on close.
' Nearly every handler ends by flagging entry 1 of the record list, so any edit made here is
' recorded the same way. The documentation control is created lazily in LoadDocumentation and
' disposed in BorrarPrincipal, and the close handler uses Actividades before clearing it.
Partial Public Class frmActividad
    Inherits frmDatos

    ''' <summary>
    ''' Maps a list number to one of the form's lists and hands that list to QuitarElemento,
    ''' together with a message built from this form's Nombre and a decoded text key. Numbers with
    ''' no case, such as 4 or 9, remove nothing; for example, listNumber 6 targets the states list.
    ''' </summary>
    Private Sub RemoveListItem(ByVal listNumber As Integer)
        Select Case listNumber
            Case 1
                FormManager.Functions.QuitarElemento(GetElementsList(), FormManager.Languages.MensajePantallaReferencia(Nombre, _
                                                                                                               StringResolver.Decode(-2072613175), _
                                                                                                               2, _
                                                                                                               ""))
            Case 2
                FormManager.Functions.QuitarElemento(GetGridList(), FormManager.Languages.MensajePantallaReferencia(Nombre, _
                                                                                    StringResolver.Decode(-2072613175), _
                                                                                    2, _
                                                                                    ""))

            Case 3
                FormManager.Functions.QuitarElemento(GetElementTypesList(), FormManager.Languages.MensajePantallaReferencia(Nombre, _
                                                                                                         StringResolver.Decode(-2072613175), _
                                                                                                         2, _
                                                                                                         ""))
            Case 5
                FormManager.Functions.QuitarElemento(GetRegistersList(), FormManager.Languages.MensajePantallaReferencia(Nombre, _
                                                                                                       StringResolver.Decode(-2072613175), _
                                                                                                       2, _
                                                                                                       ""))

            Case 6
                FormManager.Functions.QuitarElemento(GetStatesList(), FormManager.Languages.MensajePantallaReferencia(Nombre, _
                                                                                                    StringResolver.Decode(-2072613175), _
                                                                                                     2, _
                                                                                                     ""))

            Case 7
                FormManager.Functions.QuitarElemento(GetProcessesList(), FormManager.Languages.MensajePantallaReferencia(Nombre, _
                                                                                                        StringResolver.Decode(-2072613175), _
                                                                                                        2, _
                                                                                                        ""))

            Case 8
                FormManager.Functions.QuitarElemento(GetBehaviorsList(), FormManager.Languages.MensajePantallaReferencia(Nombre, _
                                                                                                           StringResolver.Decode(-2072613175), _
                                                                                                           2, _
                                                                                                           ""))
            Case 14
                FormManager.Functions.QuitarElemento(GetItemsList(), FormManager.Languages.MensajePantallaReferencia(Nombre, _
                                                                                                               StringResolver.Decode(-2072613175), _
                                                                                                               2, _
                                                                                                               ""))

        End Select


        ' Runs after the Select whatever the list number, so entry 1 is flagged even when no case
        ' matched.
        GetRecordList().SetFlaggedById(1, True)
    End Sub

    ''' <summary>
    ''' Only lists 2, 5 and 7 can be reordered, each through SubirElemento; any other number falls
    ''' through but still flags entry 1 below.
    ''' </summary>
    Private Sub MoveItemUp(ByVal listNumber As Integer)
        Select Case listNumber
            Case 2
                FormManager.Functions.SubirElemento(GetGridList())

            Case 5
                FormManager.Functions.SubirElemento(GetRegistersList())

            Case 7
                FormManager.Functions.SubirElemento(GetProcessesList())


        End Select
        GetRecordList().SetFlaggedById(1, True)
    End Sub

    ''' <summary>
    ''' Mirror of MoveItemUp using BajarElemento for the same three list numbers, so keep both in
    ''' step when a list becomes reorderable.
    ''' </summary>
    Private Sub MoveItemDown(ByVal listNumber As Integer)
        Select Case listNumber
            Case 2
                FormManager.Functions.BajarElemento(GetGridList())

            Case 5
                FormManager.Functions.BajarElemento(GetRegistersList())

            Case 7
                FormManager.Functions.BajarElemento(GetProcessesList())


        End Select
        GetRecordList().SetFlaggedById(1, True)
    End Sub

    ''' <summary>
    ''' RemoveListItem passes this decoded name as the screen reference for its message.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return StringResolver.Decode(-2072623458)
        End Get
    End Property

    ''' <summary>
    ''' This click runs LoadDocumentation, whatever the button's field name suggests.
    ''' </summary>
    Private Sub HandleDocumentsClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles saveButton.Click
        LoadDocumentation()
    End Sub

    Private Sub LoadDocumentation()
        ' The control is built and initialised only once; later calls go straight to
        ' CargarDocumento on the same instance, so Iniciar and AgregarDocumentos are not repeated.
        If _documentation Is Nothing Then
            _documentation = New DrataLor.ocxDocumentacion

            With _documentation
                ' Iniciar binds the control to the application info, the company and the activity
                ' object type before AgregarDocumentos ties documents to this record's Indice.
                .Iniciar(MyModule.MyApplication.Info, Empresa, DrataLor.Estructuras.dcTipoObjeto.ACTIVIDAD)
                .AgregarDocumentos(DrataLor.Estructuras.dcTipoObjeto.ACTIVIDAD, Indice, 0, 0, 0, True)
            End With
        End If

        _documentation.CargarDocumento(False)

        ' Loading documentation counts as an edit, so entry 1 is flagged on every call.
        GetRecordList().SetFlaggedById(1, True)
    End Sub

    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()
        ' Base clearing runs first; the documentation control is disposed only if
        ' LoadDocumentation ever created it.
        If _documentation Is Nothing = False Then _documentation.Dispose()
    End Sub

    Private Sub OnItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles reminderList.ItemCheck
        ' Ignores checks raised while the form is not loaded, still loading, or not activated, so
        ' filling the list does not flag the record.
        If Not Cargado Or Cargando Or Not Activado Then Exit Sub

        If Not GuardarVisible Then
            ' When saving is not offered, the check is undone by keeping the current value, which
            ' leaves the list effectively read-only.
            e.NewValue = e.CurrentValue
        Else
            GetRecordList().SetFlaggedById(1, True)
        End If
    End Sub

    Private Sub HandleFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' If an earlier handler already cancelled the close, nothing is deleted and Actividades is
        ' kept.
        If e.Cancel Then Exit Sub

        ' For a record that is still entirely new, a statement ending in Indice is executed and
        ' the matching row, keyed by a decoded prefix plus Indice, is removed from the activities
        ' list view; this must run before Actividades is cleared.
        If TotalNuevo Then
            FormManager.Connection.Ejecutar(StringResolver.Decode(-2072623484) & Indice, False)
            Actividades.GetActivitiesListView().Items.RemoveByKey(StringResolver.Decode(-2072622682) & Indice)
        End If
        Actividades = Nothing
    End Sub

    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        ' Shows or hides the save option on the report viewer as well as on the form itself.
        GetReportViewer().MostrarGuardar(Valor)
        MyBase.MostrarGuardar(Valor)
    End Sub

    ''' <summary>
    ''' Any modification reported by the report viewer flags entry 1; the Boolean argument is not
    ''' used.
    ''' </summary>
    Private Sub RefreshState(ByVal value As Boolean) Handles reportViewer.Modificado
        GetRecordList().SetFlaggedById(1, True)
    End Sub

    ''' <summary>
    ''' Highlights the button on hover; UnmarkSelected reverses it when the pointer leaves.
    ''' </summary>
    Private Sub MarkSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles saveButton.MouseEnter
        FormManager.Functions.MarcarBoton(sender, True)
    End Sub

    Private Sub UnmarkSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles saveButton.MouseLeave
        FormManager.Functions.MarcarBoton(sender, False)
    End Sub

    Private Sub CopySelectedItem(ByVal sender As Object, ByVal e As System.EventArgs) Handles clearButton.Click
        ' Nothing to insert without a selected option.
        If GetOptionsList().SelectedItem Is Nothing Then Exit Sub

        ' The option text is wrapped between two decoded strings and pasted through the clipboard,
        ' so it lands at the note box's caret, replacing any selected text.
        Clipboard.SetText(StringResolver.Decode(-2072623399) & CStr(GetOptionsList().SelectedItem) & StringResolver.Decode(-2072623407))
        GetNoteTextBox().Paste()

        ' Clearing can fail when another process holds the clipboard; the failure is ignored
        ' because the text has already been pasted.
        Try
            Clipboard.Clear()
        Catch
        End Try

        ' Returns focus to the note box after the insert.
        FormManager.Functions.DarFoco(GetNoteTextBox(), False)
    End Sub


    ''' <summary>
    ''' Any change to these checkboxes flags entry 1 of the record list.
    ''' </summary>
    Private Sub RefreshForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles archiveCheck.CheckedChanged, reminderCheck.CheckedChanged, chkCampoMultiModalRecurso.CheckedChanged, chkCampoMultiModalMedio.CheckedChanged, chkGrado1.CheckedChanged, chkGrado2.CheckedChanged, chkGrado3.CheckedChanged, chkGrado4.CheckedChanged
        GetRecordList().SetFlaggedById(1, True)
    End Sub


End Class
