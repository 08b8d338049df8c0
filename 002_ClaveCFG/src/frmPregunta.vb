' Edits one question record: window fields handled through Campos plus a ten-line grid whose Valor
' and Incluir cells map to columns Pre_Pregunta_01 to _10 and Pre_Respuesta_01 to _10. Cargar
' builds the toolbar and grid. FichaClick then fills tab 1, either with ten blank lines for a new
' record or from the row whose pre_indice equals Indice. In the record list, tab 1's flag marks
' unsaved edits and its lock marks data already loaded. Grid edits set the flag, and loading,
' saving and cancelling clear it. Guardar validates, writes the row, refreshes Indice and raises
' PreguntaGuardado.
Imports DrataLor.Estructuras
Imports objCaptura.Captura

Public Class frmPregunta
    Inherits frmDatos


    ''' <summary>
    ''' Taken from the workflow-step argument of Cargar and written only into Pre_Padre of a newly
    ''' inserted row.
    ''' </summary>
    Private Padre As Long

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndicePasoFlujoTrabajo As Long, ByVal Opcion2 As Long, mTipoObjetoPropietario As dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, mIndicePasoFlujoTrabajo, Opcion2, mTipoObjetoPropietario)
        Padre = mIndicePasoFlujoTrabajo
        AgregarFichas(0)
        TerminarCarga()
        TituloVentana(QuestionBox)
        ' The record list is hidden, yet its per-id enabled, flagged and locked states still drive
        ' the loading and saving logic below.
        GetRecordList().Visible = False
    End Sub


    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        Cargando = True
        AgregarFichas(IndiceContenido)
        CargarFicha(IndiceContenido)
        Select Case IndiceContenido
            Case 1
                ' The grid stays read-only unless the save button is showing. A new record is
                ' editable at once because CargarFicha shows save; an existing one becomes
                ' editable only after Modificar.
                CaptureGrid.Bloqueado = Not GuardarVisible

                Functions.DarFoco(QuestionBox, False)

        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    Private Sub AgregarFichas(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 0
                'Configuración del panel de botones
                BotonGeneral(TitleToolStrip)
                ' The config menu entry is added only while the record list is empty, so running
                ' case 0 again doesn't duplicate it.
                If GetRecordList().GetItemCount() = 0 Then
                    AgregarMenuConfig(sDatos, 1, 1)

                End If

                MostrarGuardar(False)
                With CaptureGrid
                    If Not .Cargado Then
                        .Iniciar(MyApplication.Info, LicenseLevel, Variables.FuenteReporteNormal, Variables.FuenteReporteTitulo, 0)
                    End If

                    ' Columns are defined once. Valor is an obligatory text column of width 350
                    ' and length 30; Incluir is optional, width 80, editable per
                    ' celEditable.Conectores.
                    If .TotalColumnas = 0 Then
                        .Dibujar = False
                        .AgregarColumna(sValor, Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 1, ""), 350, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Siempre, 30, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Obligatorio, 0)
                        .AgregarColumna(sIncluir, Languages.MensajePantallaReferencia(Me.Nombre, "Captura1", 2, ""), 80, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Conectores, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
                        .Dibujar = True
                    End If

                End With
            Case Else
                ' Other tabs are enabled only once; an id that is already enabled returns early.
                If GetRecordList().IsEnabledById(IndiceContenido) Then Exit Sub
                GetRecordList().SetEnabledById(IndiceContenido, True)
        End Select
    End Sub

    Const sValor As String = "Valor"
    Const sIncluir As String = "Incluir"

    Private Sub CargarFicha(ByVal IndiceContenido As Long)
        ' A locked tab has already been loaded and is not reloaded until something unlocks it.
        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub
        Dim I As Integer

        If Nuevo Then
            With CaptureGrid
                .Dibujar = False
                ' Ten blank lines, each with Incluir 0, one per Pre_Pregunta/Pre_Respuesta column
                ' pair.
                For I = 1 To 10
                    .AgregarLinea(I, False, Nothing, False, 0)
                    .Valor(sValor, I) = String.Empty
                    .Valor(sIncluir, I) = 0
                Next
                .Dibujar = True
            End With
            ' Tab 1 is enabled, marked clean and locked, and save is shown, so a new record opens
            ' ready to edit.
            AgregarFichas(1)
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)
            MostrarGuardar(True)

        Else
            'En modo modificación
            Select Case IndiceContenido
                Case 1
                    ' Indice is concatenated into the query, and Rows(0) below requires the query
                    ' to return a row.
                    Dim dtPreguntas As DataTable = Connection.Consultar("Select * from " & ObjetoCFG(edcObjetoCFG.dcCFGPreguntasSPs.dcPregunta) & " where pre_indice =" & Indice, True)
                    Try
                        Connection.CargarCamposVentana(Me, Campos, dtPreguntas, "Pregunta", False)

                        Dim drPregunta As DataRow = dtPreguntas.Rows(0)


                        With CaptureGrid
                            .Dibujar = False
                            For I = 1 To 10
                                .AgregarLinea(I, False, Nothing, False, 0)
                                .Valor(sValor, I) = drPregunta("Pre_Pregunta_" & Format(I, "00"))
                                .Valor(sIncluir, I) = drPregunta("Pre_Respuesta_" & Format(I, "00"))
                            Next
                            .Dibujar = True
                        End With


                    Finally
                        If dtPreguntas IsNot Nothing Then dtPreguntas.Dispose()
                    End Try
            End Select
            ' Clearing the flag after loading means only later grid edits mark the tab as changed.
            GetRecordList().SetFlaggedById(IndiceContenido, False)
            GetRecordList().SetLockedById(IndiceContenido, True)
        End If
    End Sub


    Protected Overrides Function Guardar() As Boolean
        ' A new record without grid edits is not saved, and Guardar returns False. An unflagged
        ' existing record skips validation and the write but still raises PreguntaGuardado.
        If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Exit Function
        If Not ValidarDatos(1) Then Exit Function
        If Not GuardarDatos(1) Then Exit Function
        ' Raised after GuardarDatos has refreshed Indice, so listeners of a new question receive
        ' its stored index, with Nuevo still True.
        RaiseEvent PreguntaGuardado(Indice, QuestionBox.Text, Nuevo)

        ' A new question closes the form after saving. An existing one stays open with save
        ' hidden, which also locks the grid through MostrarGuardar.
        If Nuevo Then
            GetRecordList().SetFlaggedById(1, False)
            Me.Close()
        Else
            MostrarGuardar(False)
            GetRecordList().SetFlaggedById(1, False)
        End If

        Return MyBase.Guardar()
    End Function

    Private Function ValidarDatos(ByVal Ficha As Long) As Boolean
        ' Same gate as GuardarDatos: only a flagged tab is checked.
        If GetRecordList().IsFlaggedById(Ficha) = False Then Return True

        Select Case Ficha
            Case 1
                Dim Res As DrataLor.Estructuras.ValidacionCampo = Connection.ValidarCamposVentana(Me, Campos, "Pregunta", False)
                If Not Res.Valido Then
                    ' On a field error, the offending tab is selected, system message 24 is shown
                    ' with the error text, and focus moves to the failing control.
                    GetRecordList().SelectByNumber(Res.IndiceContenido)
                    MsgBox(Variables.MostrarSistema("24", Res.MensajeError), MsgBoxStyle.Information, MyApplication.Titulo)
                    Functions.DarFoco(Res.Objeto, True)
                    Return False
                End If
                ' Grid cells are checked only after the window fields pass, so field errors are
                ' reported first.
                If Not ValidarCeldasCaptura(CaptureGrid, Ficha, True) Then
                    GetRecordList().SelectByNumber(1)
                    Return False
                End If
        End Select
        Return True
    End Function

    Private Function GuardarDatos(ByVal Ficha As Long) As Boolean
        Dim drPrincipal As DataRow

        If GetRecordList().IsFlaggedById(Ficha) = False Then Return True

        Select Case Ficha
            Case 1
                ' sConsultaVacia is passed both here and to Connection.Guardar below.
                Dim dtPreguntas As DataTable = Connection.Consultar("Select * from " & ObjetoCFG(edcObjetoCFG.dcCFGPreguntasSPs.dcPregunta) & " where pre_indice =" & Indice, sConsultaVacia, True, True)
                Try
                    If Nuevo Then
                        'Agregar los datos del usuario:
                        Dim drFila As DataRow = dtPreguntas.NewRow
                        drPrincipal = drFila
                        ' Only a new row gets Pre_Padre and Pre_Usuario; Pre_Maquina is set to 1
                        ' on every save.
                        drPrincipal("Pre_Padre") = Padre
                        drPrincipal("Pre_Usuario") = 0
                        dtPreguntas.Rows.Add(drPrincipal)
                    Else
                        drPrincipal = dtPreguntas.Rows(0)
                    End If

                    drPrincipal("Pre_Maquina") = 1



                    With CaptureGrid
                        For I As Integer = 1 To 10
                            .AgregarLinea(I, False, Nothing, False, 0)

                            ' Valor cells go to Pre_Pregunta_NN and Incluir cells to
                            ' Pre_Respuesta_NN, the same mapping CargarFicha reads back.
                            drPrincipal("Pre_Pregunta_" & Format(I, "00")) = .Valor(sValor, I)
                            drPrincipal("Pre_Respuesta_" & Format(I, "00")) = .Valor(sIncluir, I)
                        Next
                    End With


                    Connection.GuardarCamposVentana(Me, Campos, dtPreguntas, "Pregunta", False)

                    Connection.Guardar(sConsultaVacia, True)
                    ' Pre_Indice is read after Connection.Guardar, so a new row's stored index
                    ' becomes Indice for the event and for later loads.
                    Indice = drPrincipal("Pre_Indice")
                    drPrincipal = Nothing
                Finally
                    If dtPreguntas IsNot Nothing Then dtPreguntas.Dispose()
                End Try
        End Select
        Return True
    End Function

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                Functions.DarFoco(QuestionBox, False)
                ' Selecting all of the question text lets the user type over it straight away.
                QuestionBox.SelectAll()
        End Select
        MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()
        ' Only a flagged tab is reloaded. Unlocking comes first because CargarFicha exits on a
        ' locked tab.
        If GetRecordList().IsFlaggedById(1) Then
            GetRecordList().SetLockedById(1, False)
            'Recargar datos
            CargarFicha(1)
        End If
        MostrarGuardar(False)
    End Sub

    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "Pregunta"
        End Get
    End Property

    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        MyBase.MostrarGuardar(Valor)
        ' Grid editability follows the save button: save visible means the grid is unlocked.
        CaptureGrid.Bloqueado = Not Valor
    End Sub


    Private Sub CaptureGrid_CampoAplicado(ByVal sender As objCaptura.Captura, ByVal NombreCampo As String, ByVal Linea As Integer, ByVal Valor As Object) Handles CaptureGrid.CampoAplicado
        Select Case NombreCampo
            Case sValor
                If CStr(Valor).Length = 0 Then
                    CaptureGrid.Valor(sIncluir, Linea) = 0
                Else
                    CaptureGrid.Valor(sIncluir, Linea) = 1
                End If
            Case sIncluir
        End Select
    End Sub

    Private Sub CaptureGrid_CampoModificado(ByVal sender As objCaptura.Captura, ByVal NombreCampo As String, ByVal Linea As Integer) Handles CaptureGrid.CampoModificado
        ' Any grid edit flags tab 1, which is what lets ValidarDatos, GuardarDatos and a
        ' new-record Guardar proceed.
        GetRecordList().SetFlaggedById(1, True)
    End Sub

    Private Sub CaptureGrid_Errores(ByVal sender As objCaptura.Captura, ByVal NombreCampo As String, ByVal Linea As Integer, ByRef Valor As Object, ByVal Error1 As objCaptura.Captura.celError) Handles CaptureGrid.Errores
        ' Grid cell errors are reported as system message 51 with the error code, and Valor is
        ' left as it came in.
        MsgBox(Variables.MostrarSistema("51", Error1), MsgBoxStyle.Information, MyApplication.Titulo)
    End Sub

    ''' <summary>
    ''' Raised from Guardar after GuardarDatos succeeds, carrying Indice, the QuestionBox text and
    ''' Nuevo.
    ''' </summary>
    Public Event PreguntaGuardado As SavedHandler

    ''' <summary>
    ''' Indice is the question index, Texto the question text, and Nuevo whether it was new.
    ''' </summary>
    Public Delegate Sub SavedHandler(ByVal Indice As Long, ByVal Texto As String, ByVal Nuevo As Boolean)
End Class
