' Opens a selection dialog for the capture form based on a numeric option code. For each code it
' picks the selection kind, filter text, preset entries and jump indexes, then hands them to
' FormManager.General.SeleccionGeneral. Most branches first pass the jumpIndexes array to
' FormManager.Functions.ProcesarIndiceSaltar together with one of the form's capture getters.
' Every SeleccionGeneral call passes SetFormEnabled and FillCaptureLines as callbacks, along with
' the shared _elapsedTicks and _endTicks fields. Preset entries are gathered in a Collection of
' celValores that lives only for one call and is disposed at the end, whichever branch ran.
Imports DrataLor

Partial Friend NotInheritable Class CaptureForm
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' selectedOption decides which branch runs and is mostly forwarded to SeleccionGeneral
    ''' unchanged. askQuestion is read only by option 12. Codes with no branch, and the explicitly
    ''' empty codes, fall through straight to the cleanup loop.
    ''' </summary>
    Private Sub BuildSelectionOptions(ByVal selectedOption As Integer, ByVal askQuestion As Boolean)
        ' options is a 1-based Microsoft.VisualBasic.Collection filled with celValores entries
        ' that are disposed at the end of this method. jumpIndexes starts as an empty array rather
        ' than Nothing, so branches that never call ProcesarIndiceSaltar still pass a real, empty
        ' array.
        Dim options As New Microsoft.VisualBasic.Collection(), jumpIndexes() As Long = {}
        Select Case selectedOption
            Case 1
                ' Option 1 takes its jump indexes from the active capture, then adds activity
                ' entries that depend on the object type.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetActiveCapture())
                Select Case Me.ObjectType
                    ' Each entry pairs a negative id with the caption of the matching positive
                    ' activity number. For a management centre, the four entries are added in the
                    ' order -11, -17, -12, -19.
                    Case Estructuras.dcTipoObjeto.dcCentroGestor, Estructuras.dcTipoObjeto.dcCentroGestor_Tramitador
                        options.Add(New DrataLor.Estructuras.celValores(-11, FormManager.Variables.MostrarConfiguracionActividad(11), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                        options.Add(New DrataLor.Estructuras.celValores(-17, FormManager.Variables.MostrarConfiguracionActividad(17), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                        options.Add(New DrataLor.Estructuras.celValores(-12, FormManager.Variables.MostrarConfiguracionActividad(12), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                        options.Add(New DrataLor.Estructuras.celValores(-19, FormManager.Variables.MostrarConfiguracionActividad(19), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                    ' Resolution proposals get only entry -12.
                    Case Estructuras.dcTipoObjeto.dcPropuestaResolucion, Estructuras.dcTipoObjeto.dcPropuestaResolucion_Tramitadora
                        options.Add(New DrataLor.Estructuras.celValores(-12, FormManager.Variables.MostrarConfiguracionActividad(12), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                    Case Estructuras.dcTipoObjeto.dcFicha
                        ' A record (dcFicha) gets entry -12 only while the current workflow is
                        ' Tramitador; in any other flow options stays empty.
                        If Me._currentFlow = Estructuras.flFlujoTrabajo.Tramitador Then
                            options.Add(New DrataLor.Estructuras.celValores(-12, FormManager.Variables.MostrarConfiguracionActividad(12), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                        End If
                    ' Collegiate meetings get entry -21. Object types not listed here add nothing,
                    ' so SeleccionGeneral receives an empty collection.
                    Case Estructuras.dcTipoObjeto.dcReunionOrganoColegiado
                        options.Add(New DrataLor.Estructuras.celValores(-21, FormManager.Variables.MostrarConfiguracionActividad(21), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                End Select
                ' The selection kind is Fases. The options collection built above and the jump
                ' indexes are passed on.
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Fases, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, String.Empty, options, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
            ' Option 101 is listed before the "28 To 121" range below, and Select Case stops at
            ' the first match. Moving this case below that range would turn 101 into a no-op.
            Case 101
                ' A single system entry with id -1 is offered.
                options.Add(New DrataLor.Estructuras.celValores(-1, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 40), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                ' Works on the active capture's currently selected line: its additional value and
                ' its line id, converted to a string, become the extra argument and the filter
                ' text. The line-selection (Lineas) call uses the still-empty jumpIndexes.
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Lineas, _elapsedTicks, _endTicks, GetActiveCapture().Adicional(StringResolver.Decode(-2072549484), GetActiveCapture().LineaSeleccionada), AddressOf FillCaptureLines, True, selectedOption, CStr(GetActiveCapture().LineaID(GetActiveCapture().LineaSeleccionada)), options, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
            Case 2
                ' Options 2, 5, 6, 7 and 16 differ only in which capture supplies the jump
                ' indexes. Their SeleccionGeneral calls use the same Etiquetas kind and the same
                ' filter string.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetTagCapture())
                ' Paso a etiqueta existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Etiquetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, StringResolver.Decode(-2072555614), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
                ' Paso a etiqueta existente
            Case 3
                ' options has nothing added in this branch, so the phase selection gets no preset
                ' entries.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetPhaseCapture())
                ' Paso a fase existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Fases, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, String.Empty, options, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
                ' Paso a fase existente
            Case 4
                ' Option 4 builds a documents filter from three enum values: electronic
                ' notification document type, notification-sending action and notification-sending
                ' document kind. Decoded separators join them, and the filter is limited to the
                ' management-centre object type.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetDocumentCapture())
                ' The option code is passed here as the literal 4, which equals selectedOption in
                ' this branch.
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Documentos, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, 4, StringResolver.Decode(-2072590360) & CStr(Estructuras.tpTipoDocumento.Notificacion_electronica) & StringResolver.Decode(-2072623236) & CStr(Estructuras.actTipoActuacion.Envio_notificacion) & StringResolver.Decode(-2072622648) & CStr(Estructuras.dcTipoDocumento.Notificacion_electronica_Envio), Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoObjeto(Estructuras.dcTipoObjeto.dcCentroGestor), Me.FindForm(), jumpIndexes, False)
            Case 5
                ' Same label selection as option 2, with jump indexes taken from a different
                ' capture.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetLabelCapture())
                ' Paso a etiqueta existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Etiquetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, StringResolver.Decode(-2072555614), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
                ' Paso a etiqueta existente
            Case 6
                ' Same label selection as option 2, using the mark capture for jump indexes.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetMarkCapture())
                ' Paso a etiqueta existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Etiquetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, StringResolver.Decode(-2072555614), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
                ' Paso a etiqueta existente
            Case 7
                ' Same label selection as option 2, using the note capture for jump indexes.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetNoteCapture())
                ' Paso a etiqueta existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Etiquetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, StringResolver.Decode(-2072555614), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
                ' Paso a etiqueta existente
            Case 8
                ' Option 8 uses its own filter string and adds the caption of activity type 11 as
                ' the last text argument.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetOutgoingCapture())
                ' Paso a etiqueta existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Etiquetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, StringResolver.Decode(-2072623455), Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoActividad(11), Me.FindForm(), jumpIndexes, False)
                ' Paso a etiqueta existente
            Case 11
                ' Option 11 does the same with a different filter and the caption of activity type
                ' 13.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetIncomingCapture())
                ' Paso a etiqueta existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Etiquetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, StringResolver.Decode(-2072555526), Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoActividad(13), Me.FindForm(), jumpIndexes, False)
                ' Paso a etiqueta existente
            Case 12
                ' The only branch that does not call SeleccionGeneral. It depends on askQuestion,
                ' which no other branch reads.
                OpenQuestionDialog(askQuestion)
            Case 13
                ' Options 13, 14 and 15 append the current workflow value to their filter. The
                ' label list offered therefore changes when _currentFlow changes.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetApprovalCapture())
                ' Paso a etiqueta existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Etiquetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, StringResolver.Decode(-2072555541) & CStr(Me._currentFlow), Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoActividad(14), Me.FindForm(), jumpIndexes, False)
                ' Paso a etiqueta existente
            Case 14
                ' Closing labels use the caption of activity type 14's successor, 15, and the
                ' workflow-dependent filter.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetClosingCapture())
                ' Paso a etiqueta existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Etiquetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, StringResolver.Decode(-2072555563) & CStr(Me._currentFlow), Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoActividad(15), Me.FindForm(), jumpIndexes, False)
                ' Paso a etiqueta existente
            Case 15
                ' Review labels use a decoded caption instead of an activity-type caption.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetReviewCapture())
                ' Paso a etiqueta existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Etiquetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, StringResolver.Decode(-2072555969) & CStr(Me._currentFlow), Nothing, 0, False, String.Empty, StringResolver.Decode(-2072556009), Me.FindForm(), jumpIndexes, False)
                ' Paso a etiqueta existente
            Case 16
                ' Same label selection as option 2, using the tag-list capture for jump indexes.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetTagListCapture())
                ' Paso a etiqueta existente
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Etiquetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, StringResolver.Decode(-2072555614), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
                ' Paso a etiqueta existente
            Case 17
                ' Options 17 and 19 run identical code: a system entry with id -1, then a folder
                ' filter chosen by object type.
                options.Add(New DrataLor.Estructuras.celValores(-1, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Dim filter As String = String.Empty
                Select Case Me.ObjectType
                    ' Resolution proposals and management centres filter on the Responsables file
                    ' plan.
                    Case Estructuras.dcTipoObjeto.dcPropuestaResolucion, Estructuras.dcTipoObjeto.dcCentroGestor, Estructuras.dcTipoObjeto.dcCentroGestor_Tramitador
                        filter = StringResolver.Decode(-2072632246) & CStr(Estructuras.pfPlanesFicheros.Responsables)
                    Case Estructuras.dcTipoObjeto.dcSerie
                        ' For a series when SerieEspecial is set, the filter also adds a condition
                        ' on the Privado general state. Otherwise it filters on the Ficheros plan,
                        ' as every other object type does.
                        If FormManager.Connection.SerieEspecial Then
                            filter = StringResolver.Decode(-2072555924) & CStr(Estructuras.pfPlanesFicheros.Ficheros) & StringResolver.Decode(-2072597274) & CStr(Estructuras.egEstadosGeneral.Privado) & StringResolver.Decode(-2072596000)
                        Else
                            filter = StringResolver.Decode(-2072632246) & CStr(Estructuras.pfPlanesFicheros.Ficheros)
                        End If
                    Case Else
                        filter = StringResolver.Decode(-2072632246) & CStr(Estructuras.pfPlanesFicheros.Ficheros)
                End Select
                ' The same suffix is appended whichever filter was chosen above.
                filter = filter & StringResolver.Decode(-2072632133)
                ' The folder (Carpetas) selection passes Nothing instead of jumpIndexes, since
                ' this branch never filled it.
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Carpetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, True, selectedOption, filter, options, 0, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
            Case 19
                ' Duplicate of option 17's logic under code 19; changes to one should be mirrored
                ' in the other.
                options.Add(New DrataLor.Estructuras.celValores(-1, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 16), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Dim filter As String = String.Empty
                Select Case Me.ObjectType
                    Case Estructuras.dcTipoObjeto.dcPropuestaResolucion, Estructuras.dcTipoObjeto.dcCentroGestor, Estructuras.dcTipoObjeto.dcCentroGestor_Tramitador
                        filter = StringResolver.Decode(-2072632246) & CStr(Estructuras.pfPlanesFicheros.Responsables)
                    Case Estructuras.dcTipoObjeto.dcSerie
                        If FormManager.Connection.SerieEspecial Then
                            filter = StringResolver.Decode(-2072555924) & CStr(Estructuras.pfPlanesFicheros.Ficheros) & StringResolver.Decode(-2072597274) & CStr(Estructuras.egEstadosGeneral.Privado) & StringResolver.Decode(-2072596000)
                        Else
                            filter = StringResolver.Decode(-2072632246) & CStr(Estructuras.pfPlanesFicheros.Ficheros)
                        End If
                    Case Else
                        filter = StringResolver.Decode(-2072632246) & CStr(Estructuras.pfPlanesFicheros.Ficheros)
                End Select
                filter = filter & StringResolver.Decode(-2072632133)
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Carpetas, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, True, selectedOption, filter, options, 0, False, String.Empty, String.Empty, Me.FindForm(), Nothing, False)
            Case 18
                ' File selection with jump indexes from the file capture and no filter or preset
                ' entries.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetFileCapture())
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Ficheros, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, String.Empty, Nothing, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
            Case 22
                ' Options 22, 23, 26 and 27 all open a phase selection with an empty options
                ' collection. Only the capture used for jump indexes differs.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetPendingCapture())
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Fases, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, String.Empty, options, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
            Case 23
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetLastCapture())
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Fases, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, String.Empty, options, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
            Case 24
                ' Option 24 repeats option 4's notification document filter, but takes its jump
                ' indexes from GetFieldList and passes 24 as the option code.
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetFieldList())
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Documentos, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, 24, StringResolver.Decode(-2072590360) & CStr(Estructuras.tpTipoDocumento.Notificacion_electronica) & StringResolver.Decode(-2072623236) & CStr(Estructuras.actTipoActuacion.Envio_notificacion) & StringResolver.Decode(-2072622648) & CStr(Estructuras.dcTipoDocumento.Notificacion_electronica_Envio), Nothing, 0, False, String.Empty, FormManager.Variables.MostrarTipoObjeto(Estructuras.dcTipoObjeto.dcCentroGestor), Me.FindForm(), jumpIndexes, False)
            Case 26
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetSelectedCapture())
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Fases, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, String.Empty, options, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
            Case 27
                FormManager.Functions.ProcesarIndiceSaltar(jumpIndexes, GetCaptura())
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Fases, _elapsedTicks, _endTicks, Nothing, AddressOf FillCaptureLines, False, selectedOption, String.Empty, options, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
            ' These codes are deliberately matched so that they do nothing. The range also covers
            ' 101 but never reaches it, because 101 matched earlier.
            Case 9, 10, 20, 21, 25, 28 To 121
            Case 122
                ' Option 122 mirrors option 101, but reads the selected line of the pending
                ' capture instead of the active one.
                options.Add(New DrataLor.Estructuras.celValores(-1, FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 40), String.Empty, String.Empty, String.Empty, String.Empty, StringResolver.Decode(-2072623833), String.Empty))
                FormManager.General.SeleccionGeneral(AddressOf SetFormEnabled, Estructuras.tsgTipoSeleccion.Lineas, _elapsedTicks, _endTicks, GetPendingCapture().Adicional(StringResolver.Decode(-2072549484), GetPendingCapture().LineaSeleccionada), AddressOf FillCaptureLines, True, selectedOption, CStr(GetPendingCapture().LineaID(GetPendingCapture().LineaSeleccionada)), options, 0, False, String.Empty, String.Empty, Me.FindForm(), jumpIndexes, False)
        End Select
        ' Entries are disposed and removed from the last index down to 1, so removal never shifts
        ' an index still to be visited. For example, with four entries, index 4 is removed first,
        ' then 3, 2 and 1. Branches that added nothing skip the loop at once. The entries must not
        ' be used after SeleccionGeneral returns, because they are disposed here.
        Do Until options.Count <= 0
            DirectCast(options.Item(options.Count), DrataLor.Estructuras.celValores).Dispose()
            options.Remove(options.Count)
        Loop
    End Sub
End Class
