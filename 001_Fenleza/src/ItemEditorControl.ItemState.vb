' Shows the details of one workflow list item inside the editor control and opens the related form
' when the control's cancel button is clicked. Each list item carries an ItemState in its Tag.
' RefreshView copies that state into the owner's labels and panels and, for workflow-line items,
' also fills the line fields from a database row. SelectedItemChanged later reads those line
' fields, so RefreshView must have run for an item before its button opens anything. Dispose on
' ItemState only sets a flag.
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ItemEditorControl
  Inherits System.Windows.Forms.UserControl

  ''' <summary>
  ''' Runs on the cancel button's Click, not on a selection change, and acts on the first selected
  ''' list item. It exits quietly when nothing is selected or when the Tag is missing or is not an
  ''' ItemState.
  ''' </summary>
  Private Sub SelectedItemChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _buttonCancel.Click
    If GetItemListView().SelectedItems.Count = 0 Then Exit Sub
    If GetItemListView().SelectedItems(0).Tag Is Nothing Then Exit Sub
    Dim li As ItemState = TryCast(GetItemListView().SelectedItems(0).Tag, ItemState)
    If li Is Nothing Then Exit Sub
    Dim lf As clsLineaFlujoTrabajo
    ' Only workflow-line and user items open a form; every other ObjectKind does nothing.
    Select Case li.ObjectKind
      Case dcTipoObjeto.lineaflujotrabajo
        Select Case li.LineActivityKind
          Case acTipoActividad.nada
            ' For a line with no activity, a workflow-line object is built from the values
            ' RefreshView stored, just to read its process-line index; it is disposed right after
            ' the form opens.
            lf = New clsLineaFlujoTrabajo(li.LineIndex, li.ProcessLineId, li.LineObjectKind, AppGlobals.Connection)
            AppGlobals.OpenFormByName(StringDecoder.GetString(-943663948), WorkflowId, lf.IndiceProcesoLineaFlujoTrabajo, 0, 0, 0, 1, dcTipoObjeto.ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            lf.Dispose()
            lf = Nothing
          Case Else
            ' A line that has an activity opens the same form keyed by the item's own ObjectId
            ' instead.
            AppGlobals.OpenFormByName(StringDecoder.GetString(-943663948), WorkflowId, li.ObjectId, 0, 0, 0, 1, dcTipoObjeto.ninguno, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select
      Case dcTipoObjeto.usuario
        ' User items open a different form, passing the user kind and the workflow kind as extra
        ' arguments.
        AppGlobals.OpenFormByName(StringDecoder.GetString(-943663171), WorkflowId, li.ObjectId, dcTipoObjeto.usuario, 0, 0, 0, dcTipoObjeto.flujotrabajo, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Select
  End Sub

  ''' <summary>
  ''' Plain per-item data held in a ListViewItem Tag. The Line* fields are not set by the code that
  ''' fills the list; RefreshView fills them from the line row.
  ''' </summary>
  Private NotInheritable Class ItemState
    Implements IDisposable

    Public RecordId As Long
    Public StartDate As DateTime
    Public EndDate As DateTime
    Public Notes As String = String.Empty
    Public ReferenceText As String = String.Empty
    Public ActivityLabel As String = String.Empty
    Public Responsible As String = String.Empty
    Public Deadline As String = String.Empty
    Public Location As String = String.Empty
    Public ElapsedTime As Long = 0
    Public ActivityKind As acTipoActividad
    Public Observations As String = String.Empty
    Public ReferenceId As Long
    Public ShowAttachments As Boolean
    Public ItemCount As Integer
    ''' <summary>
    ''' Unlike the other strings here, ButtonText has no empty default, so it must be assigned
    ''' before RefreshView reads its Length.
    ''' </summary>
    Public ButtonText As String
    Public ObjectId As Long
    Public ObjectKind As dcTipoObjeto
    Public LineId As Long
    Public ProcessLineId As Long
    Public LineIndex As Long
    Public LineObjectKind As dcTipoObjeto
    Public LineActivityKind As acTipoActividad
    Public IsDenied As Boolean
    Private _disposed As Boolean = False

    ''' <summary>
    ''' Resets the hint label, cancel button and footer to visible, then lets the ObjectKind branch
    ''' hide or relabel them. Every panel below is shown or hidden on each call, so nothing carries
    ''' over from the previous item.
    ''' </summary>
    Public Sub RefreshView(ByVal owner As ItemEditorControl)
      Dim lineRow As DataRow
      Dim workflowLine As clsLineaFlujoTrabajo
      Dim userRow As DataRow
      With owner
        .GetLabelHint().Visible = False
        .GetButtonCancel().Visible = True
        .GetPanelFooter().Visible = True
        Select Case ObjectKind
          Case dcTipoObjeto.usuario
            ' Expects at least one row for the user, since Rows(0) is read without a count check.
            ' A value from that row plus ObjectId builds the workflow line whose company and
            ' workflow name the button shows.
            Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943446391) & CStr(ObjectId), True)
              userRow = dt.Rows(0)
              workflowLine = New clsLineaFlujoTrabajo(CLng(userRow(StringDecoder.GetString(-943665329))), ObjectId, ObjectKind, AppGlobals.Connection)
              owner.GetButtonCancel().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, workflowLine.Empresa, workflowLine.FlujoTrabajo)
              owner.GetButtonCancel().Image = AppGlobals.Functions.ImagenTipoObjeto32(ObjectKind)
              workflowLine.Dispose()
              workflowLine = Nothing
              userRow = Nothing
            End Using
          Case dcTipoObjeto.lineaflujotrabajo
            Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943446354) & CStr(ObjectId), True)
              ' When no line row comes back, the footer is hidden and the Line* fields keep their
              ' old values.
              If dt.Rows.Count > 0 Then
                lineRow = dt.Rows(0)
                LineIndex = CLng(lineRow(StringDecoder.GetString(-943700982)))
                ProcessLineId = CLng(lineRow(StringDecoder.GetString(-943656568)))
                LineObjectKind = CType(lineRow(StringDecoder.GetString(-943700943)), dcTipoObjeto)
                LineActivityKind = CType(lineRow(StringDecoder.GetString(-943715301)), acTipoActividad)
                ' A zero in this column forces the line to count as having no activity. For
                ' example, a row whose activity kind is set but whose column holds 0 is labelled
                ' and opened by object kind.
                If CLng(lineRow(StringDecoder.GetString(-943698694))) = 0 Then
                  LineActivityKind = acTipoActividad.nada
                End If
                If LineActivityKind = acTipoActividad.nada Then
                  ' The button then shows the object-kind image and a text built from the kind
                  ' name, a separator and another column of the row.
                  owner.GetButtonCancel().Image = AppGlobals.Functions.ImagenTipoObjeto32(CLng(lineRow(StringDecoder.GetString(-943700943))))
                  owner.GetButtonCancel().Text = AppGlobals.Variables.MostrarTipoObjeto(CLng(lineRow(StringDecoder.GetString(-943700943)))) & StringDecoder.GetString(-943712813) & CStr(lineRow(StringDecoder.GetString(-943714582)))
                Else
                  owner.GetButtonCancel().Image = AppGlobals.Functions.ImagenTipoActividad32(CLng(lineRow(StringDecoder.GetString(-943715301))))
                  owner.GetButtonCancel().Text = AppGlobals.Variables.MostrarNombreActividad(AppGlobals.Connection, CLng(lineRow(StringDecoder.GetString(-943698694))))
                End If
                lineRow = Nothing
              Else
                .GetPanelFooter().Hide()
              End If
            End Using
          Case dcTipoObjeto.ninguno, dcTipoObjeto.expediente
            ' For unlinked or case-file items, only authorizations keep the footer, and they show
            ' a hint in place of the cancel button. A denied item gets a fixed message; otherwise
            ' the text is a localized message followed by ReferenceText.
            If ActivityKind = acTipoActividad.autorizacion Then
              If IsDenied Then
                .GetLabelHint().Text = StringDecoder.GetString(-943446290)
              Else
                .GetLabelHint().Text = AppGlobals.Languages.MensajePantallaReferencia(.Nombre, StringDecoder.GetString(-943710376), 1, String.Empty) & StringDecoder.GetString(-943718069) & ReferenceText
              End If
              .GetLabelHint().Visible = True
              .GetButtonCancel().Visible = False
            Else
              .GetPanelFooter().Visible = False
            End If
          Case Else
            ' Every other object kind is labelled with the workflow name looked up by ObjectId.
            .GetButtonCancel().Image = AppGlobals.Functions.ImagenTipoObjeto32(ObjectKind)
            .GetButtonCancel().Text = AppGlobals.Variables.MostrarNombreFlujoTrabajo(AppGlobals.Connection, ObjectId)
        End Select

        .GetSearchPanel().Show()
        .GetGridPanel().Hide()
        ' Empty Notes or ReferenceText hide their panels rather than showing blank labels.
        If Notes.Length = 0 Then
          .GetActionPanel().Hide()
        Else
          .GetActionPanel().Show()
          .GetTotalLabel().Text = Notes
        End If
        If ReferenceText.Length = 0 Then
          .GetHeaderPanel().Hide()
        Else
          .GetHeaderPanel().Show()
          .GetTitleLabel().Text = ReferenceText
        End If
        .GetButtonConfirm().Image = AppGlobals.Functions.ImagenTipoActividad48(ActivityKind)
        .GetRowLabel().Text = AppGlobals.Functions.Formato(StartDate, tvTipoCampo.fechahora, 0, True, False)
        .GetToolbarLabel().Text = CStr(ItemCount)
        .GetEndDateLabel().Text = AppGlobals.Functions.Formato(EndDate, tvTipoCampo.fechahora, 0, True, False)
        .GetCodeTextBox().Text = Responsible
        .GetDeadlineLabel().Text = AppGlobals.Functions.Formato(Deadline, tvTipoCampo.fecha, 0, True, False)
        .GetSearchTextBox().Text = Location
        .GetNoteLabel().Text = AppGlobals.Functions.MostrarTiempo(ElapsedTime, grTipoTiempo.minutos)
        .GetFilterTextBox().Text = Observations
        .GetHelpPanel().Visible = ShowAttachments
        .GetActivityTypeLabel().Text = AppGlobals.Variables.MostrarTipoActividad(ActivityKind)
        .GetButtonEdit().Text = ButtonText
        ' The colour follows IsDenied only when the formatted start date is non-empty. An empty
        ' text gets a white background and no border.
        If .GetRowLabel().Text.Length > 0 Then
          If IsDenied Then
            .GetRowLabel().BackColor = AppGlobals.ColorPalette.ProcesoDenegado(False)
            .GetRowLabel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
          Else
            .GetRowLabel().BackColor = AppGlobals.ColorPalette.ProcesoAutorizado(False)
            .GetRowLabel().BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
          End If
        Else
          .GetRowLabel().BackColor = Color.White
          .GetRowLabel().BorderStyle = System.Windows.Forms.BorderStyle.None
        End If
        If ButtonText.Length > 0 Then
          .GetPanelActions().Show()
        Else
          .GetPanelActions().Hide()
        End If
        ' Authorizations always show the generic authorization label. Other kinds use
        ' ActivityLabel, and an empty result hides the save button.
        If ActivityKind = acTipoActividad.autorizacion Then
          .GetSaveButton().Text = AppGlobals.Variables.MostrarTipoActividad(acTipoActividad.autorizacion)
        Else
          .GetSaveButton().Text = ActivityLabel
        End If
        If .GetSaveButton().Text.Length = 0 Then
          .GetSaveButton().Hide()
        Else
          .GetSaveButton().Show()
        End If
        ' The activity label and the 48-pixel activity image appear only when ActivityKind is
        ' above zero.
        .GetActivityTypeLabel().Visible = ActivityKind > 0
        .GetButtonConfirm().Visible = ActivityKind > 0
        ' The closing activity kind hides the footer panel.
        If ActivityKind = acTipoActividad.cierre Then
          .GetFooterPanel().Hide()
        Else
          .GetFooterPanel().Show()
        End If
        ' A zero ItemCount hides the toolbar panel holding the count.
        If ItemCount = 0 Then
          .GetToolbarPanel().Hide()
        Else
          .GetToolbarPanel().Show()
        End If

        ' The count column of the first row decides the attachment panel. When it is shown, the
        ' clear button's Tag holds ReferenceId; otherwise 0, so handlers reading the Tag get 0
        ' when there is nothing to act on.
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943612748) & CStr(RecordId), True)
          If CLng(dt.Rows(0)(StringDecoder.GetString(-943711212))) > 0 Then
            .GetAttachmentPanel().Show()
            .GetClearButton().Tag = ReferenceId
          Else
            .GetAttachmentPanel().Hide()
            .GetClearButton().Tag = 0
          End If
        End Using

        ' A second count query, built from the owner's WorkflowId, RecordId and the constant 77,
        ' toggles the details panel. It also reads Rows(0) and so expects a row.
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943612157) & CStr(.WorkflowId) & StringDecoder.GetString(-943612066) & CStr(RecordId) & StringDecoder.GetString(-943708889) & CStr(77), True)
          If CLng(dt.Rows(0)(StringDecoder.GetString(-943711212))) > 0 Then
            .GetPanelDetails().Show()
          Else
            .GetPanelDetails().Hide()
          End If
        End Using
      End With
    End Sub

    Protected Sub DisposeCore(ByVal disposing As Boolean)
      _disposed = True
    End Sub

    ''' <summary>
    ''' Only marks the instance disposed; nothing else is released, and there is no finalizer.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
      DisposeCore(True)
      GC.SuppressFinalize(Me)
    End Sub
  End Class

  Public Delegate Sub ActionCallback()

  Public Delegate Sub FlagChangedHandler(ByVal value As Boolean)
End Class
