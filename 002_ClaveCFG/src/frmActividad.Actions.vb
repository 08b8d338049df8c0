' Saves an activity edited in this form, along with the objects attached to it, through
' FormManager.Connection. ApplyActivityAction only acts when the record list has Accion flagged
' and Accion is 1. It first writes the activity row (window fields, note, description and, for
' Contenidos, QR content) and reads Indice back from that row. It then refreshes the data list
' entry and, depending on _activityType, writes one or two link tables that tie each ListView item
' to Indice. Every link table follows the same steps: query, insert or update each item with its
' 1-based position, save, then pass the list and table to ProcesarEliminados.
Imports DrataLor.Estructuras


Partial Public Class frmActividad
    Inherits frmDatos

    'Guardar el registro
    Private Function ApplyActivityAction(ByVal Accion As Long) As Boolean

        ' An action that is not flagged in the record list does nothing, but the function still
        ' reports True. The same value is returned at the end, so every path that completes
        ' returns True and no path returns False.
        If Not GetRecordList().IsFlaggedById(Accion) Then Return True

        ' Only action 1 has a branch. Any other flagged value falls through the Select and returns
        ' True without touching the connection.
        Select Case Accion

            ' Action 1 writes the activity row first and the attached objects after it, because
            ' every object row is keyed by the Indice value that the first step reads back.
            Case 1

                ' Every call below that starts with a dot (Ejecutar, Consultar, Guardar,
                ' GuardarCamposVentana, ProcesarEliminados, ValoresPredeterminados) goes to this
                ' one connection object.
                With FormManager.Connection

                    Dim dr As DataRow
                    ' IndiceInspeccion starts as the numeric value of _activityType and is
                    ' overridden only for the two figure and PyP cases further down.
                    Dim IndiceInspeccion As Integer

                    ' A decoded command runs on the connection before any write, and a second
                    ' decoded command runs after the last object section. Any new write in this
                    ' branch belongs between the two.
                    .Ejecutar(StringResolver.Decode(-2072623896), False)

                    'Consultar
                    Using dt As DataTable = .Consultar(StringResolver.Decode(-2072621516) & Indice, StringResolver.Decode(-2072623920), True, True)

                        ' A new record gets a fresh row added to the queried table. An existing
                        ' one edits row 0 of the result, so the query on Indice must return at
                        ' least one row when Nuevo is False.
                        If Nuevo Then

                            ' NewRow only creates the row; the Add that follows is what makes
                            ' GuardarCamposVentana and Guardar see it.
                            dr = dt.NewRow

                            dt.Rows.Add(dr)

                        Else

                            ' Only the first matching row is edited. Any further rows returned for
                            ' the same Indice stay unchanged.
                            dr = dt.Rows(0)

                        End If


                        ' Only Contenidos activities store the QR payload. For every other type
                        ' this column keeps whatever the row already had, or its default on a new
                        ' row.
                        If _activityType = acTipoActividad.Contenidos Then

                            ' The value comes from the report viewer's ContenidoBin for the QR
                            ' code type and is written into the same decoded column that the
                            ' object sections later use for the section number.
                            dr.Item(StringResolver.Decode(-2072621564)) = GetReportViewer().ContenidoBin(ucCodigoQR.TipoDeCodigo.QR)

                        End If

                        'Grabar los datos de la Ventana
                        .GuardarCamposVentana(Me, Campos, dt, StringResolver.Decode(-2072621557), False)

                        ' The note text has its accents removed first and is then passed through
                        ' Formato as tpEntero with 0 as the third argument. The column therefore
                        ' receives Formato's integer-formatted result, not the raw text.
                        dr.Item(StringResolver.Decode(-2072621442)) = FormManager.Functions.Formato(FormManager.Functions.QuitarAcento(GetNoteTextBox().Text), tvTipoCampo.tpEntero, 0, True, False)

                        ' The description is stored trimmed at both ends, so text made only of
                        ' spaces is saved as an empty string.
                        dr.Item(StringResolver.Decode(-2072621464)) = GetDescriptionText().Text.Trim

                        ' The save uses the same decoded table name as the query above, so the
                        ' window fields, QR content, note and description are all written in this
                        ' single call.
                        .Guardar(StringResolver.Decode(-2072623920), True)

                        ' Indice is read back after Guardar, so it holds whatever the save left in
                        ' the row's key column. Every object section below uses this value as the
                        ' parent key, so this step must stay ahead of them.
                        Indice = dr.Item(StringResolver.Decode(-2072614484))

                        ' Default example: an activity whose type is ListadoElementos keeps that
                        ' enum's numeric value here, and it is appended unchanged to the decoded
                        ' prefix passed to ActualizarListaDatos.
                        IndiceInspeccion = _activityType

                        ' Only the first list item is examined. An empty list, or a first item
                        ' with any other tag, keeps the default taken from _activityType.
                        Select Case _activityType

                            Case acTipoActividad.FigurasActividades

                                ' The Count check keeps Items(0) from failing when no figure type
                                ' has been added yet.
                                If GetFigureTypeList().Items.Count > 0 Then

                                    ' CInt requires the first item's Tag to hold a value
                                    ' convertible to an integer. A Tag that is Nothing converts to
                                    ' 0 and matches neither case.
                                    Select Case CInt(GetFigureTypeList().Items(0).Tag)

                                        Case dcTipoObjeto.tdImagenInicioGC

                                            ' Example: a FigurasActividades activity whose first
                                            ' figure item is tagged tdImagenInicioGC sends 30
                                            ' instead of the activity type. The same activity with
                                            ' tdImagenInicioGS first sends 31.
                                            IndiceInspeccion = 30

                                        Case dcTipoObjeto.tdImagenInicioGS

                                            IndiceInspeccion = 31

                                    End Select

                                End If

                            Case acTipoActividad.ListadoPyP

                                ' For ListadoPyP only tdImagenInicioGS in the first detail item
                                ' changes the value, to 32. tdImagenInicioGC has no case here and
                                ' keeps the default.
                                If GetDetailList().Items.Count > 0 Then

                                    ' The Tag is assigned straight to the enum-typed variable, so
                                    ' it relies on an implicit conversion from the Tag's contents.
                                    Dim tc As dcTipoObjeto = GetDetailList().Items(0).Tag

                                    If tc = dcTipoObjeto.tdImagenInicioGS Then

                                        IndiceInspeccion = 32

                                    End If

                                End If

                        End Select

                        ' Refreshes this record's entry in the form's data list using the saved
                        ' Indice, the current title text and a decoded prefix followed by
                        ' IndiceInspeccion, which is an integer such as 30, 31, 32 or the activity
                        ' type's value.
                        ActualizarListaDatos(Indice, GetTitleTextBox().Text, "", "", StringResolver.Decode(-2072622682) & IndiceInspeccion, "", "")

                        ' Releases the reference to the activity row before the Using block
                        ' disposes the table.
                        dr = Nothing

                    End Using


                    ''''''''''''''''''''
                    'Grabar los Objetos'
                    ''''''''''''''''''''

                    Select Case _activityType

                        ' Each case below writes one or two link tables. Activity types with no
                        ' case here save only the activity row. The Consultar filter is a decoded
                        ' template filled with Indice, tdActividad, the section and the object
                        ' type, and the enum values are concatenated as their numbers.
                        Case acTipoActividad.ListadoElementos

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionElementos & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdElemento, StringResolver.Decode(-2072623920), True, True)

                                ' Every item in the elements list is matched against the queried
                                ' rows by its Tag. The list order decides the position written to
                                ' each row.
                                For Each item As ListViewItem In GetItemsList().Items

                                    ' The lookup concatenates a decoded filter prefix with
                                    ' item.Tag. Because Select also sees rows added earlier in
                                    ' this loop, two items with the same Tag end up on one row,
                                    ' which keeps the later item's position.
                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    ' No existing link for this Tag means a new row carrying all
                                    ' key columns: Indice as parent, the Tag as child, tdActividad
                                    ' as parent type, tdElemento as object type and the elements
                                    ' section.
                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        ' This decoded column receives item.Tag, and the same
                                        ' column name is later handed to ProcesarEliminados as its
                                        ' last argument.
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdElemento
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionElementos
                                        ' Two decoded columns start at 0 only on new rows. Rows
                                        ' that already existed keep their stored values for these
                                        ' columns.
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    ' Position is 1-based and follows the ListView order. For
                                    ' example, the third item (Index 2) is written as 3, on both
                                    ' new and existing rows.
                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    ' Every row touched by the loop gets 1 in this decoded column,
                                    ' whether it was just created or already stored.
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                ' All inserts and position changes for this list are saved in one
                                ' call, on the same decoded table name used for the activity row.
                                .Guardar(StringResolver.Decode(-2072623920), True)

                                ' Runs after the save and receives the same list and table, with
                                ' the decoded column name that holds item.Tag as its last
                                ' argument, so it can compare the stored rows with what the list
                                ' now shows.
                                .ProcesarEliminados(GetItemsList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                            '***** Contenidos'

                        Case acTipoActividad.Contenidos

                            ' The read text is only saved when the check box is ticked and a
                            ' documentation object exists. Otherwise this step is skipped silently
                            ' and the link tables are still written.
                            If GetReadTextCheck().Checked Then

                                If _documentation IsNot Nothing Then

                                    ' The text box value is set into slot tsNumerico1 of
                                    ' NombreArchivo before saving, so the Guardar call that
                                    ' follows receives it.
                                    _documentation.NombreArchivo(tsCampoNombre.tsNumerico1) = GetReadTextBox().Text

                                    ' The documentation is saved under tdTextoAnuncioVideo and the
                                    ' current Indice, so it needs the index read back after the
                                    ' activity row was saved.
                                    _documentation.Guardar(dcTipoObjeto.tdTextoAnuncioVideo, Indice)

                                End If

                            End If

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionAnuncioPrincipal & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdImagenAnuncio, StringResolver.Decode(-2072623920), True, True)

                                ' Contenidos writes two link tables. This first one holds
                                ' announcement images in the main announcement section with object
                                ' type tdImagenAnuncio, keyed to the activity exactly as in the
                                ' elements case.
                                For Each item As ListViewItem In GetAnnouncementImageList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    ' A missing link is created with section
                                    ' tsSeccionAnuncioPrincipal and type tdImagenAnuncio, the same
                                    ' values used in the Consultar filter, so a later save finds
                                    ' these rows again.
                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdImagenAnuncio
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionAnuncioPrincipal
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    ' Images are numbered by their order in the announcement list,
                                    ' starting at 1.
                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                ' The image links are saved before the flash-message table is
                                ' queried, so the two tables are written one after the other and
                                ' never held open together.
                                .Guardar(StringResolver.Decode(-2072623920), True)

                                ' Stored image rows are compared with GetAnnouncementImageList,
                                ' not with the flash-message list, so each section is handled only
                                ' against its own list.
                                .ProcesarEliminados(GetAnnouncementImageList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionMensajeFlash & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdMensajeFlash, StringResolver.Decode(-2072623920), True, True)

                                ' Flash messages use their own section and object type, so the
                                ' same Tag value can appear in both Contenidos tables without the
                                ' lookups colliding.
                                For Each item As ListViewItem In GetFlashMessageList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        ' Object type and section here must match the
                                        ' tdMensajeFlash and tsSeccionMensajeFlash values in the
                                        ' query. A mismatch would stop later saves from finding
                                        ' the row and would insert a duplicate.
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdMensajeFlash
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionMensajeFlash
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                .Guardar(StringResolver.Decode(-2072623920), True)

                                .ProcesarEliminados(GetFlashMessageList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                        ' EleccionMultiple writes chosen objects as tdRecurso in one section and
                        ' images in another section, so the two lists are stored and ordered
                        ' independently.
                        Case acTipoActividad.EleccionMultiple

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionObjetosEleccionMultiple & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdRecurso, StringResolver.Decode(-2072623920), True, True)

                                ' Each choice object keeps its ListView position as its order, so
                                ' reordering the list changes the stored order on the next save.
                                For Each item As ListViewItem In GetChoiceObjectList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdRecurso
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionObjetosEleccionMultiple
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                .Guardar(StringResolver.Decode(-2072623920), True)

                                .ProcesarEliminados(GetChoiceObjectList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionImagenEleccionMultiple & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdActividad, StringResolver.Decode(-2072623920), True, True)

                                ' The choice images are linked with tdActividad as the object type
                                ' as well as the parent type, in the multiple-choice image
                                ' section.
                                For Each item As ListViewItem In GetChoiceImageList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        ' The object type column gets tdActividad here, matching
                                        ' the last value in this block's Consultar filter rather
                                        ' than tdRecurso.
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionImagenEleccionMultiple
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                .Guardar(StringResolver.Decode(-2072623920), True)

                                .ProcesarEliminados(GetChoiceImageList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                        ' PalabrasCaidas stores words as tdRecurso in the falling-words section
                        ' and then its images in the background section.
                        Case acTipoActividad.PalabrasCaidas

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionPalabrasCaidas & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdRecurso, StringResolver.Decode(-2072623920), True, True)

                                ' Word order follows the falling-words list: first item 1, second
                                ' 2, and so on.
                                For Each item As ListViewItem In GetFallingWordsList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdRecurso
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionPalabrasCaidas
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                .Guardar(StringResolver.Decode(-2072623920), True)

                                .ProcesarEliminados(GetFallingWordsList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionFondo & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdActividad, StringResolver.Decode(-2072623920), True, True)

                                ' Background images use tdActividad as the object type in
                                ' tsSeccionFondo, so they are matched and numbered apart from the
                                ' words above.
                                For Each item As ListViewItem In GetFallingWordsImageList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdActividad
                                        ' The section written here, tsSeccionFondo, has to equal
                                        ' the one in the query filter so that existing rows are
                                        ' found on the next save.
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionFondo
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                .Guardar(StringResolver.Decode(-2072623920), True)

                                .ProcesarEliminados(GetFallingWordsImageList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                        ' ArmarSecuencia keeps the sequence items as tdRecurso rows in
                        ' tsSeccionVestir. Their 1-based order is the sequence position taken from
                        ' the list.
                        Case acTipoActividad.ArmarSecuencia

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionVestir & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdRecurso, StringResolver.Decode(-2072623920), True, True)

                                For Each item As ListViewItem In GetSequenceObjectList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdRecurso
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionVestir
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                .Guardar(StringResolver.Decode(-2072623920), True)

                                .ProcesarEliminados(GetSequenceObjectList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                        ' FigurasGeometricas links each shape segment as tdRecurso in
                        ' tsSeccionFiguras, ordered by its place in the segment list.
                        Case acTipoActividad.FigurasGeometricas

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionFiguras & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdRecurso, StringResolver.Decode(-2072623920), True, True)

                                For Each item As ListViewItem In GetShapeSegmentList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdRecurso
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionFiguras
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                .Guardar(StringResolver.Decode(-2072623920), True)

                                .ProcesarEliminados(GetShapeSegmentList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                        ' ComponerAnimacion links animation items with object type tdCuestionarios
                        ' in tsSeccionAnimacion.
                        Case acTipoActividad.ComponerAnimacion

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionAnimacion & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdCuestionarios, StringResolver.Decode(-2072623920), True, True)

                                ' Animation steps are numbered by their ListView order, so the
                                ' first step is stored as 1.
                                For Each item As ListViewItem In GetAnimationList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdCuestionarios
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionAnimacion
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                .Guardar(StringResolver.Decode(-2072623920), True)

                                .ProcesarEliminados(GetAnimationList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                        ' This is the same figure-type list whose first item chose
                        ' IndiceInspeccion above. Here every item is stored as tdCuestionarios in
                        ' tsSeccionFigurasActividades.
                        Case acTipoActividad.FigurasActividades

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionFigurasActividades & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdCuestionarios, StringResolver.Decode(-2072623920), True, True)

                                ' All figure items are written, not only the first one that was
                                ' inspected for the data list value.
                                For Each item As ListViewItem In GetFigureTypeList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdCuestionarios
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionFigurasActividades
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                .Guardar(StringResolver.Decode(-2072623920), True)

                                .ProcesarEliminados(GetFigureTypeList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                        ' ListadoPyP writes the detail list as tdCuestionarios in
                        ' tsPyPCuestionarios. The first item of this list also chose whether 32
                        ' was sent to the data list.
                        Case acTipoActividad.ListadoPyP

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsPyPCuestionarios & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdCuestionarios, StringResolver.Decode(-2072623920), True, True)

                                ' Each detail item is matched by its Tag and numbered by its
                                ' position in the detail list.
                                For Each item As ListViewItem In GetDetailList().Items

                                    Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                    Dim drObjeto As DataRow

                                    If filas.Length = 0 Then
                                        drObjeto = dt.NewRow
                                        drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                        drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                        drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                        drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdCuestionarios
                                        drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsPyPCuestionarios
                                        drObjeto.Item(StringResolver.Decode(-2072623077)) = 0
                                        drObjeto.Item(StringResolver.Decode(-2072623175)) = 0
                                        dt.Rows.Add(drObjeto)
                                    Else
                                        drObjeto = filas(0)
                                    End If

                                    drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                    drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                    drObjeto = Nothing

                                Next

                                .Guardar(StringResolver.Decode(-2072623920), True)

                                .ProcesarEliminados(GetDetailList(), dt, StringResolver.Decode(-2072623187), StringResolver.Decode(-2072622661))

                            End Using

                        ' Recordatorios follows a different path: a decoded command filtered on
                        ' the same keys runs before the query, only checked items are written, and
                        ' ProcesarEliminados is not called.
                        Case acTipoActividad.Recordatorios

                            ' The command text uses the same Indice, tdActividad, section and
                            ' tdRecordatorio values as the query that follows, so it applies to
                            ' exactly the rows this section then reads.
                            .Ejecutar(StringResolver.Decode(-2072623225) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionRecordatorios & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdRecordatorio, False)

                            'Consultar
                            Using dt As DataTable = .Consultar(StringResolver.Decode(-2072623922) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionRecordatorios & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdRecordatorio, StringResolver.Decode(-2072623147), True, True)

                                ' The reminders table is queried and saved under a different
                                ' decoded name from the other sections.
                                For Each item As ListViewItem In GetReminderList().Items

                                    ' Unchecked reminders are skipped entirely, so no row is
                                    ' created or updated for them in this pass.
                                    If item.Checked Then

                                        Dim filas() As DataRow = dt.Select(StringResolver.Decode(-2072623280) & item.Tag)
                                        Dim drObjeto As DataRow

                                        ' New reminder rows are added to the table before
                                        ' ValoresPredeterminados runs, and the key columns are set
                                        ' only after it, so the defaults cannot overwrite the
                                        ' keys.
                                        If filas.Length = 0 Then
                                            drObjeto = dt.NewRow
                                            dt.Rows.Add(drObjeto)
                                            ' Reminder rows take their other values from
                                            ' ValoresPredeterminados instead of the two explicit
                                            ' zeros used in the other sections.
                                            .ValoresPredeterminados(dt, drObjeto)
                                            drObjeto.Item(StringResolver.Decode(-2072623281)) = Indice
                                            drObjeto.Item(StringResolver.Decode(-2072622661)) = item.Tag
                                            drObjeto.Item(StringResolver.Decode(-2072616119)) = dcTipoObjeto.tdActividad
                                            drObjeto.Item(StringResolver.Decode(-2072623971)) = dcTipoObjeto.tdRecordatorio
                                            drObjeto.Item(StringResolver.Decode(-2072621564)) = tsSeccion.tsSeccionRecordatorios
                                        Else
                                            drObjeto = filas(0)
                                        End If

                                        ' Position still comes from item.Index, so skipped rows
                                        ' leave gaps. For example, with the first and third
                                        ' reminders checked, the stored positions are 1 and 3.
                                        drObjeto.Item(StringResolver.Decode(-2072623181)) = item.Index + 1
                                        drObjeto.Item(StringResolver.Decode(-2072623977)) = 1
                                        drObjeto = Nothing

                                    End If

                                Next

                                ' The checked reminders are saved before the closing command runs
                                ' on the same key filter.
                                .Guardar(StringResolver.Decode(-2072623147), True)

                                ' This decoded command repeats the Indice, tdActividad, section
                                ' and tdRecordatorio filter and adds a decoded suffix. It runs
                                ' only after the reminders have been saved.
                                .Ejecutar(StringResolver.Decode(-2072623558) & Indice & StringResolver.Decode(-2072623350) & dcTipoObjeto.tdActividad & StringResolver.Decode(-2072623236) & tsSeccion.tsSeccionRecordatorios & StringResolver.Decode(-2072623250) & dcTipoObjeto.tdRecordatorio & StringResolver.Decode(-2072623586), False)

                            End Using

                    End Select

                    ' This closing command runs for every activity type, after whichever object
                    ' section applied. It pairs with the command that ran before the activity row
                    ' was written.
                    .Ejecutar(StringResolver.Decode(-2072623612), False)

                End With

        End Select

        ' The function reaches here after action 1 finishes, or after any other flagged action
        ' that had no branch, and returns True. An exception from the connection calls is not
        ' caught here.
        Return True

    End Function

End Class
