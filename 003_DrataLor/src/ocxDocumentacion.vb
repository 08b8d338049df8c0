''' <summary>
''' A user control that lists the documents attached to an entity, loads their pages from the
''' database, opens them in frmDocumentacion for editing and writes them back. Iniciar records the
''' owner type and the company. AgregarDocumentos then fills the Documentos collection with
''' celDocumento rows, whose keys depend on the owner type. The selection is kept in each row's
''' Seleccionado flag and drives the toolbar, keyboard navigation and CargarDocumento. Saving goes
''' through GuardarCambios, which upserts a header row in doc_objetosguardados and the page blobs in
''' a per-quarter content table, then raises events so the host form can react.
''' EntidadTipoObjetoPertenece steers the behaviour: Empresa, Personal, Actividad and
''' ConfigurarActividad keep a row after its content is removed, other types drop it, and
''' Autorizacion adds a per-document check box state.
''' </summary>
Public Class ocxDocumentacion
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        ' Double buffering with user painting lets the stack of document panels repaint without
        ' flicker; UpdateStyles applies the new style bits before the designer creates the child
        ' controls.
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint _
               Or ControlStyles.DoubleBuffer, True)
        UpdateStyles()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()
    End Sub

    Private BarraNombre As String
    Private BarraIndice As Integer
    ''' <summary>
    ''' Company id set by Iniciar; it filters the Empresa/Personal query in AgregarDocumentos and is
    ''' handed to frmDocumentacion.Cargar.
    ''' </summary>
    Private BarraIndiceEmpresa As Long
    ''' <summary>
    ''' When False, MostrarGuardar has hidden the add, delete and change buttons, the editor window
    ''' gets this flag as well, and CargarDocumento skips its automatic authorization.
    ''' </summary>
    Private mMostrarGuardar As Boolean = True
    ''' <summary>
    ''' Entity type and id of the current list, assigned only in the general branch of
    ''' AgregarDocumentos; CargarDocumento(True) copies both into a new document, so they stay at
    ''' their defaults until that branch has run.
    ''' </summary>
    Private EntidadTipo As Estructuras.dcTipoObjeto
    Private EntidadIndice As Long
    ''' <summary>
    ''' Owner context chosen in Iniciar. It decides which toolbar buttons exist, whether a cleared
    ''' document keeps its row, which events a save raises and whether the authorization check box
    ''' is used.
    ''' </summary>
    Private EntidadTipoObjetoPertenece As Estructuras.dcTipoObjeto
    Private EntidadEsModificable As Boolean = False
    ''' <summary>
    ''' True once the document controls exist. BorrarTodo resets it, AgregarDocumentos and
    ''' VerfificarDocumentoExistente call CrearControles while it is False, and the selection
    ''' properties do nothing while it is False.
    ''' </summary>
    Public Cargado As Boolean = False
    ''' <summary>
    ''' One celDocumento per row, indexed from 1 like every VB Collection. Keys are "D" plus
    ''' id_objetodoc for stored or listed documents, "D{type}-{entity}-{activity}" for an activity
    ''' document and "D0" for ConfigurarActividad.
    ''' </summary>
    Public Documentos As Collection
    ''' <summary>
    ''' Raised after a successful save for the fixed-list owner types, always with step 1, state
    ''' Autorizado, the current time and True.
    ''' </summary>
    Public Event Guardado(ByVal PasoProcesado As Byte, ByRef Estado As Estructuras.flEstadoPaso, ByVal FechaProgramacion As Date, ByVal PermitirProgramar As Boolean)
    Public Event Modificado(ByVal Valor As Boolean)
    ''' <summary>
    ''' Carries the document's Indice and its new MostrarEstado after a delete, a clear, a check box
    ''' change or the automatic authorization.
    ''' </summary>
    Public Event CambioEstado(ByVal mIndiceDocumento As Long, ByVal Estado As Estructuras.flEstadoPaso)
    ''' <summary>
    ''' Raised after a save when every listed document has Contenido 2, that is, when no row is
    ''' empty or pending.
    ''' </summary>
    Public Event Revisado()
    ''' <summary>
    ''' False while the editor window is open and True again after it closes, so the host can lock
    ''' its own controls meanwhile.
    ''' </summary>
    Public Event GeneralHabilitado(ByVal Valor As Boolean)
    ''' <summary>
    ''' Raised when a save in the general branch adds a document that was not yet in the list.
    ''' </summary>
    Public Event GuardarActividad(ByVal NombreDocumento As String, ByVal IndiceDocumento As Long)
    ''' <summary>
    ''' The owner type is stored first and the company last; VerificarAplicacion runs in between and
    ''' does not return when one of its checks fails.
    ''' </summary>
    Public Sub Iniciar(ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mTipoObjetoPropietario As Estructuras.dcTipoObjeto)
        EntidadTipoObjetoPertenece = mTipoObjetoPropietario
        VerificarAplicacion(mAplicacion)
        BarraIndiceEmpresa = mEmpresa
    End Sub

    ''' <summary>
    ''' The argument is cast to AssemblyInfo, so the caller must pass an application's assembly
    ''' information; anything else throws InvalidCastException. The assembly name must match one of
    ''' the five product names, and company and trademark must match their constants; the first
    ''' mismatch shows code 21, 22, 23 or 24.
    ''' </summary>
    Private Sub VerificarAplicacion(ByVal Valor As Object)
        Dim Aplicacion As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = CType(Valor, Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)
        ' Primero verificar nombre de ensamblado
        If Aplicacion.AssemblyName <> prdNombreAplicaciónCaptura And _
            Aplicacion.AssemblyName <> prdNombreAplicaciónValidación And _
            Aplicacion.AssemblyName <> prdNombreAplicaciónProcesos And _
            Aplicacion.AssemblyName <> prdNombreAplicaciónDepuración And _
            Aplicacion.AssemblyName <> prdNombreAplicaciónConsulta Then
            MostrarErrorLicensiado(21)
            Exit Sub
        End If
        If Aplicacion.Version.Major <> 4 And Aplicacion.Version.Minor <> 0 Then
            MostrarErrorLicensiado(22)
            Exit Sub
        End If
        If Aplicacion.CompanyName <> prdNombreCompañiaAplicacion Then
            MostrarErrorLicensiado(23)
            Exit Sub
        End If
        If Aplicacion.Trademark <> prdMarcaRegistradaAplicacion Then
            MostrarErrorLicensiado(24)
            Exit Sub
        End If
        Aplicacion = Nothing
    End Sub

    ''' <summary>
    ''' Shows the code in an OK-only box and then enters an empty Do loop, so the method does not
    ''' return and the calling thread stays busy.
    ''' </summary>
    Private Sub MostrarErrorLicensiado(ByVal Numero As Long)
        Dim R As MsgBoxResult = MsgBox(CStr(Numero), MsgBoxStyle.OkOnly)
        Do
        Loop
    End Sub

    ''' <summary>
    ''' Builds the buttons only when the toolbar is still empty, so repeated calls add nothing. A
    ''' separator comes first, then the optional add button, then the open and delete buttons. All
    ''' three clicks go to mnuOpcionAgregar_Click, which branches on the item name. Delete starts
    ''' disabled until SeleccionarLinea finds a selected row with content.
    ''' </summary>
    Private Sub ColocarBarraOpciones(ByRef mManejador As EventHandler)
        Me.SuspendLayout()
        If Toolbar.Items.Count = 0 Then
            AppUtilities.AddToolStripSeparator(Toolbar, conMenuSeparador, String.Empty)

            Select Case EntidadTipoObjetoPertenece
                ' Owner types listed here, together with the zero value, get no add button; their
                ' rows come from fixed lists in AgregarDocumentos rather than from free additions.
                Case Estructuras.dcTipoObjeto.Empresa, Estructuras.dcTipoObjeto.Personal, Estructuras.dcTipoObjeto.Actividad, Estructuras.dcTipoObjeto.ConfigurarActividad, 0, Estructuras.dcTipoObjeto.Autorizacion
                Case Else
                    UiHelpers.AddToolStripItem(String.Empty, CType(Toolbar, Control), conMenuAgregar, 8, conMenuAgregar, String.Empty, 0, AddressOf mnuOpcionAgregar_Click, Nothing, 1, Nothing)
            End Select

            UiHelpers.AddToolStripItem(String.Empty, CType(Toolbar, Control), conMenuQuitar, 2, conMenuAbrir, String.Empty, 0, AddressOf mnuOpcionAgregar_Click, Nothing, 1, Nothing)
            UiHelpers.AddToolStripItem(String.Empty, CType(Toolbar, Control), conMenuEliminar, 3, conMenuEliminar, String.Empty, 0, AddressOf mnuOpcionAgregar_Click, Nothing, 1, Nothing)

            AppUtilities.SetToolItemEnabled(Toolbar, conMenuEliminar, False)
        End If
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' The clicked item's Name picks the action: add opens a blank new document, quitar reopens the
    ''' selected one, and delete removes it after asking for confirmation.
    ''' </summary>
    Private Sub mnuOpcionAgregar_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mIndice As String = CType(sender, System.Windows.Forms.ToolStripItem).Name
        Select Case mIndice
            Case conMenuAgregar
                CargarDocumento(True)
            Case conMenuQuitar
                CargarDocumento(False)
            Case conMenuEliminar
                EliminarDocumento()
        End Select
    End Sub

    ''' <summary>
    ''' Caption of the control; EliminarDocumento also uses it as the title of its confirmation
    ''' message.
    ''' </summary>
    Public Overridable ReadOnly Property Nombre() As String
        Get
            Return "Documentación"
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Borra todos los elementos del control
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub BorrarTodo()
        ' A second call returns at once. Clearing Cargado first makes the next AgregarDocumentos
        ' rebuild the controls.
        If Not Cargado Then Exit Sub
        Cargado = False
        If Not Documentos Is Nothing Then
            ' Works from the last item so the remaining indexes stay valid; each row is disposed
            ' before its removal from the collection.
            Do Until Documentos.Count = 0
                CType(Documentos.Item(Documentos.Count), celDocumento).Dispose()
                Documentos.Remove(Documentos.Count)
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Removes and disposes every document whose owner type equals TipoEliminar, leaving the other
    ''' types in place.
    ''' </summary>
    Private Sub EliminarObjetosTipoObjeto(ByVal TipoEliminar As Estructuras.dcTipoObjeto)
        Dim mCont As Integer = 1
        Do While mCont <= Documentos.Count
            Dim Documento As celDocumento = CType(Documentos.Item(mCont), celDocumento)
            If Documento.TipoObjetoPertenece = TipoEliminar Then
                Documento.Dispose()
                Documentos.Remove(mCont)
                ' Stepping back after a removal re-checks the slot that the next item shifted
                ' into. With types A,B,B,C and B removed, item 2 goes, the counter returns to 2
                ' and finds the second B, removes it, then finds C at 2 and stops.
                mCont = mCont - 1
            End If
            mCont = mCont + 1
            Documento = Nothing
        Loop
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Indica si un documento ya existe para ese tipo
    ''' </summary>
    ''' <returns>Vardadero o Falso</returns>
    ''' -----------------------------------------------------------------------------
    Public Function VerfificarDocumentoExistente(ByVal TipoDocumentacion As Byte, ByVal IndiceEntidad As Long, ByVal IndiceActividad As Long, ByVal mPermitirDescarga As Boolean) As Boolean
        ' Creates the controls first if needed, so Documentos is never Nothing when Contains runs.
        Dim TipoObjeto As Estructuras.dcTipoObjeto
        If Not Cargado Then CrearControles(mPermitirDescarga)
        ' Same 1, 2, 3 mapping as the tipo_objeto column in the activity branch of
        ' AgregarDocumentos; any other value leaves TipoObjeto at zero.
        Select Case TipoDocumentacion
            Case 1
                TipoObjeto = Estructuras.dcTipoObjeto.Cliente
            Case 2
                TipoObjeto = Estructuras.dcTipoObjeto.FlujoTrabajo
            Case 3
                TipoObjeto = Estructuras.dcTipoObjeto.PasoFlujoTrabajo

        End Select
        ' Built exactly like the activity key in AgregarDocumentos: TipoDocumentacion 3, entity 12
        ' and activity 40 give "D" & CInt(PasoFlujoTrabajo) & "-12-40".
        If Documentos.Contains("D" & CStr(CInt(TipoObjeto)) & "-" & CStr(IndiceEntidad) & "-" & CStr(IndiceActividad)) Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Agrega los documentos que componen el expediente a la lista para su consulta y modificación
    ''' </summary>
    ''' <param name="TipoObjeto"></param>
    ''' -----------------------------------------------------------------------------
    Public Sub AgregarDocumentos(ByVal TipoObjeto As Estructuras.dcTipoObjeto, ByVal IndiceEntidad As Long, ByVal IndiceActividad As Long, ByVal IndiceUsuario As Long, ByVal IndiceSubLinea As Long, ByVal mPermitirDescarga As Boolean)
        ' Rows of the same owner type are removed before the reload, so calling this again
        ' replaces them rather than adding duplicates. An entity id of 0 just leaves the list
        ' without them.
        If Not Cargado Then CrearControles(mPermitirDescarga)
        EliminarObjetosTipoObjeto(TipoObjeto)
        If IndiceEntidad = 0 Then Exit Sub

        Select Case TipoObjeto
            Case Estructuras.dcTipoObjeto.Empresa, Estructuras.dcTipoObjeto.Personal
                Dim Documento As celDocumento
                Dim DParametro As String = String.Empty
                ' A user id above zero restricts the list to rows marked externo=1 or to cases
                ' where the listaparametros subquery finds rows for that user.
                If IndiceUsuario > 0 Then DParametro = " AND (externo=1 OR EXISTS (SELECT * FROM listaparametros WHERE id_usuario=" & CStr(IndiceUsuario) & "))"
                ' The join pairs each company document with its step through id_tipodocumento =
                ' llave_paso, filtered by owner type and company; each result row becomes one list
                ' row.
                Using mDocumentos As DataTable = AppUtilities.Connection.Consultar("SELECT doc_empresa.* ,listapasos.* FROM doc_empresa INNER JOIN listapasos ON doc_empresa.id_tipodocumento=listapasos.llave_paso AND doc_empresa.tipo_objeto = " & CStr(CInt(TipoObjeto)) & " AND  doc_empresa.id_empresa = " & CStr(BarraIndiceEmpresa) & DParametro, True)
                    For Each Registro As DataRow In mDocumentos.Rows
                        ' Buscar que no se haya agregado
                        Documento = New celDocumento(Me)
                        Documento.NombreDocumento = CStr(Registro("nombre_documento"))
                        Documento.IndiceTipoDocumentoEscaneado = CLng(Registro("id_objetodoc"))
                        Documento.Multipagina = (CByte(Registro("tabla")) = 1)
                        Documento.DoblePagina = (CByte(Registro("doblepagina")) = 1)
                        Documento.Alto = CInt(Registro("tipo_objetodoc"))
                        Documento.Ancho = CInt(Registro("nombre_archivo"))
                        Documento.IndiceObjetoPertenece = IndiceEntidad
                        Documento.TipoObjetoPertenece = TipoObjeto
                        ' Verificar si no se ha guardado para alguna entidad-------------
                        Using mGuardado As DataTable = AppUtilities.Connection.Consultar("SELECT * FROM doc_objetosguardados WHERE tipo_objetodoc=" & CStr(Registro("id_documento")) & " AND id_objeto=" & CStr(IndiceEntidad) & " AND tipo_objeto=" & CStr(CInt(TipoObjeto)) & " LIMIT 1", True)
                            Dim Obtenido As DataRow = Nothing
                            If mGuardado.Rows.Count > 0 Then Obtenido = mGuardado.Rows(0)
                            ' A stored copy gives Contenido 2 with its id, date, content type,
                            ' table and the name of the user who saved it.
                            If Not Obtenido Is Nothing Then
                                Documento.Fecha = CDate(Obtenido("fecha"))
                                Documento.Contenido = 2
                                Documento.Indice = CLng(Obtenido("id_objetodoc"))
                                Documento.TipoContenido = CType(Obtenido("tipo_contenido"), Estructuras.grTipoContenido)
                                Documento.Tabla = CStr(Obtenido("tabla"))
                                Documento.NombreUsuario = DataQueries.GetTrimmedNameById(AppUtilities.Connection, CLng(Obtenido("id_usuario")))
                            Else
                                ' With nothing stored, the row is empty and points at the current
                                ' quarter's table. Int(Month/3) gives 00 for months 1–2, 01 for
                                ' 3–5, 02 for 6–8, 03 for 9–11 and 04 for 12, followed by the
                                ' year.
                                Documento.Contenido = 0
                                Documento.TipoContenido = Estructuras.grTipoContenido.Ninguno
                                Documento.Tabla = "doc_objetoscapturados" & Format(Int(Now.Month / 3), "00") & CStr(Now.Year)
                                Documento.NombreUsuario = SecurityProbe.CurrentUser.Nombre
                            End If
                            ' Collection.Add throws on a repeated key, so two result rows with the
                            ' same id_objetodoc would stop the load.
                            Documentos.Add(Documento, "D" & CStr(Registro("id_objetodoc")))
                            Documento = Nothing
                        End Using
                    Next
                End Using
                ' The first row is selected whenever the list is not empty.
                If Documentos.Count > 0 Then LineaSeleccionada = 1
            Case Estructuras.dcTipoObjeto.Actividad
                ' El expediente de la actividad
                Dim Documento As New celDocumento(Me)
                ' The activity id must exist in flujos_actividades; an empty result makes Rows(0)
                ' throw.
                Using mActividad As DataTable = AppUtilities.Connection.Consultar("SELECT * FROM flujos_actividades WHERE id_actividad=" & CStr(IndiceActividad), True)
                    Dim Obtenido As DataRow = mActividad.Rows(0)
                    Documento.NombreDocumento = CStr(Obtenido("datos"))
                    Documento.IndiceTipoDocumentoEscaneado = 0
                    Documento.Multipagina = (CByte(Obtenido("multipagina")) = 1)
                    Documento.DoblePagina = (CByte(Obtenido("id_sublinea")) = 1)
                    Documento.Alto = CInt(Obtenido("alto"))
                    Documento.Ancho = CInt(Obtenido("ancho"))
                    Documento.IndiceObjetoPertenece = IndiceEntidad
                    Documento.IndiceActividad = IndiceActividad
                    Documento.IndiceSubLinea = IndiceSubLinea
                    ' Values other than 1, 2 and 3 leave TipoObjetoPertenece unassigned, and the
                    ' saved-copy query and the key then use that value.
                    Select Case CByte(Obtenido("tipo_objeto"))
                        Case 1
                            Documento.TipoObjetoPertenece = Estructuras.dcTipoObjeto.Cliente
                        Case 2
                            Documento.TipoObjetoPertenece = Estructuras.dcTipoObjeto.FlujoTrabajo
                        Case 3
                            Documento.TipoObjetoPertenece = Estructuras.dcTipoObjeto.PasoFlujoTrabajo
                    End Select
                    Dim DParametro As String = String.Empty
                    ' The sub-line filter applies only for a positive sub-line and a non-client
                    ' owner, so a client document matches a saved copy from any sub-line.
                    If IndiceSubLinea > 0 And Not Documento.TipoObjetoPertenece = Estructuras.dcTipoObjeto.Cliente Then DParametro = " AND id_sublinea=" & CStr(IndiceSubLinea)
                    ' Se pregunta si no se ha guardado
                    '--------------------------------------------------------------------------
                    Using mGuardado As DataTable = AppUtilities.Connection.Consultar("SELECT * FROM doc_objetosguardados WHERE id_objeto=" & CStr(IndiceEntidad) & " AND tipo_objeto=" & CStr(CInt(Documento.TipoObjetoPertenece)) & " AND id_paso=" & CStr(IndiceActividad) & DParametro & " LIMIT 1", True)
                        Dim Obtenido2 As DataRow = Nothing
                        If mGuardado.Rows.Count > 0 Then Obtenido2 = mGuardado.Rows(0)
                        If Not Obtenido2 Is Nothing Then
                            Documento.Fecha = CDate(Obtenido2("fecha"))
                            Documento.Contenido = 2
                            Documento.Indice = CLng(Obtenido2("id_objetodoc"))
                            Documento.TipoContenido = CType(Obtenido2("tipo_contenido"), Estructuras.grTipoContenido)
                            Documento.Tabla = CStr(Obtenido2("tabla"))
                            Documento.NombreUsuario = DataQueries.GetTrimmedNameById(AppUtilities.Connection, CLng(Obtenido2("id_usuario")))
                        Else
                            Documento.Contenido = 0
                            Documento.TipoContenido = Estructuras.grTipoContenido.Ninguno
                            Documento.Tabla = "doc_objetoscapturados" & Format(Int(Now.Month / 3), "00") & CStr(Now.Year)
                            Documento.NombreUsuario = SecurityProbe.CurrentUser.Nombre
                        End If
                        ' Key format that VerfificarDocumentoExistente rebuilds to test whether
                        ' this activity document is loaded.
                        Documentos.Add(Documento, "D" & CStr(CInt(Documento.TipoObjetoPertenece)) & "-" & CStr(IndiceEntidad) & "-" & CStr(IndiceActividad))
                        Documento = Nothing

                    End Using


                End Using
                ' Only when this document is the sole row is it selected; existing rows keep their
                ' selection otherwise.
                If Documentos.Count = 1 Then LineaSeleccionada = 1
            Case Estructuras.dcTipoObjeto.ConfigurarActividad
                ' El expediente de la actividad
                Dim Documento As New celDocumento(Me)
                Documento.Multipagina = True
                Documento.IndiceObjetoPertenece = IndiceEntidad
                Documento.TipoObjetoPertenece = TipoObjeto

                ' Se pregunta si no se ha guardado
                '--------------------------------------------------------------------------
                Using mGuardado As DataTable = AppUtilities.Connection.Consultar("SELECT * FROM doc_objetosguardados WHERE id_objeto=" & CStr(IndiceEntidad) & " AND tipo_objeto=" & CStr(CInt(TipoObjeto)) & " LIMIT 1", True)
                    Dim Obtenido2 As DataRow = Nothing
                    If mGuardado.Rows.Count > 0 Then Obtenido2 = mGuardado.Rows(0)
                    If Not Obtenido2 Is Nothing Then
                        Documento.NombreDocumento = CStr(Obtenido2("nombre_archivo"))
                        Documento.Fecha = CDate(Obtenido2("fecha"))
                        Documento.Contenido = 2
                        Documento.Indice = CLng(Obtenido2("id_objetodoc"))
                        Documento.TipoContenido = CType(Obtenido2("tipo_contenido"), Estructuras.grTipoContenido)
                        Documento.Tabla = CStr(Obtenido2("tabla"))
                        Documento.NombreArchivo = CStr(Obtenido2("nombre_archivo"))
                        Documento.NombreUsuario = DataQueries.GetTrimmedNameById(AppUtilities.Connection, CLng(Obtenido2("id_usuario")))
                    Else
                        Documento.Contenido = 0
                        Documento.TipoContenido = Estructuras.grTipoContenido.Ninguno
                        ' Unlike the other branches, the table name here has no quarter suffix.
                        Documento.Tabla = "doc_objetoscapturados"
                        Documento.NombreUsuario = SecurityProbe.CurrentUser.Nombre
                    End If
                    ' Fixed key "D0", so this branch holds at most one row at a time.
                    Documentos.Add(Documento, "D" & CStr(0))
                    Documento = Nothing

                End Using

                LineaSeleccionada = 1
            Case Else
                ' These two fields are what CargarDocumento(True) later copies into a new
                ' document.
                EntidadIndice = IndiceEntidad
                EntidadTipo = TipoObjeto


                ' This branch disposes and clears the whole list, not only the rows of this type,
                ' before loading the stored rows.
                For Each Documento As celDocumento In Documentos
                    Documento.Dispose()
                Next
                Documentos.Clear()
                ' Every stored document of this entity is loaded here.
                Using mGuardados As DataTable = AppUtilities.Connection.Consultar("SELECT * FROM doc_objetosguardados WHERE id_objeto=" & CStr(IndiceEntidad) & " AND tipo_objeto=" & CStr(CInt(TipoObjeto)), True)
                    For Each Registro As DataRow In mGuardados.Rows
                        Dim Documento As New celDocumento(Me)
                        Documento.NombreDocumento = CStr(Registro("nombre_archivo"))
                        Documento.IndiceObjetoPertenece = IndiceEntidad
                        Documento.TipoObjetoPertenece = TipoObjeto
                        Documento.Contenido = 2
                        Documento.Indice = CLng(Registro("id_objetodoc"))
                        Documento.TipoContenido = CType(Registro("tipo_contenido"), Estructuras.grTipoContenido)
                        Documento.Tabla = CStr(Registro("tabla"))
                        Documento.Fecha = CDate(Registro("fecha"))
                        Documento.NombreUsuario = DataQueries.GetTrimmedNameById(AppUtilities.Connection, CLng(Registro("id_usuario")))
                        ' Keyed by the stored id, the same key GuardarCambios and
                        ' EliminarDocumento use to add and remove rows.
                        Documentos.Add(Documento, "D" & CStr(Registro("id_objetodoc")))
                        Documento = Nothing

                    Next
                End Using
        End Select
    End Sub
    '''' <summary>                                                                                                                                        
    '''' Dar nombre de un archivo seleccionado                                                                                                                                 
    '''' </summary>                                                                                                                                                            
    Default Public WriteOnly Property NombreArchivo(ByVal Linea As Integer) As String
        Set(ByVal Valor As String)
            ' Linea is a 1-based collection index; the value is ignored while the controls are not
            ' loaded.
            If Not Cargado Then Exit Property
            CType(Documentos.Item(Linea), celDocumento).NombreArchivo = Valor
        End Set
    End Property
    ''' <summary>
    ''' Delete is disabled first; then the row whose Nombre matches is marked and all others
    ''' unmarked. Delete is enabled again only if the matched row has Contenido above zero. The
    ''' flags are set only when they change, which avoids recolouring every panel.
    ''' </summary>
    Private Sub SeleccionarLinea(ByVal mNombre As String)
        AppUtilities.SetToolItemEnabled(Me.Toolbar, conMenuEliminar, False)
        Dim Documento As celDocumento
        For Each Documento In Documentos
            If Documento.Nombre = mNombre Then
                If Not Documento.Seleccionado Then Documento.Seleccionado = True
                If Documento.Contenido > 0 Then
                    AppUtilities.SetToolItemEnabled(Toolbar, conMenuEliminar, True)
                End If
            Else
                If Documento.Seleccionado Then Documento.Seleccionado = False

            End If
        Next
    End Sub

    ''' <summary>                                                                                                                                        
    ''' Dar el número de línea seleccionada                                                                                                                                 
    ''' </summary>                                                                                                                                                            
    Public Property LineaSeleccionada() As Integer
        Get
            ' Returns the 1-based index of the first selected row, or 0 when nothing is selected
            ' or nothing is loaded.
            If Not Cargado Then Return 0
            Dim Documento As celDocumento
            For mCont As Integer = 1 To Documentos.Count
                Documento = CType(Documentos(mCont), celDocumento)
                If Documento.Seleccionado Then Return mCont
            Next
            Return 0
        End Get
        Set(ByVal Valor As Integer)
            If Not Cargado Then Exit Property
            ' Valor must lie between 1 and Count; an index outside the collection throws.
            Dim Documento As celDocumento = CType(Documentos(Valor), celDocumento)
            SeleccionarLinea(Documento.Nombre)
        End Set
    End Property

    '''' <summary>                                                                                                                                        
    '''' Validar si se selecciono un campo y lo marca                                                                                                                                 
    '''' </summary>                                                                                                                                                            
    Private Sub ValidarSelección(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The sender's name is a one-character prefix followed by the document's Nombre, so
        ' dropping the first character gives the row to select.
        Dim mNombre As String = CType(sender, System.Windows.Forms.Control).Name
        SeleccionarLinea(mNombre.Substring(1, mNombre.Length - 1))
        AppUtilities.StartFocusTimer(MainPanel, False)
    End Sub

    '''' <summary>                                                                                                                                        
    '''' Validar si se selecciono un campo y lo marca                                                                                                                                 
    '''' </summary>                                                                                                                                                            
    Private Sub ClicEtiqueta(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim mNombre As String = CType(sender, System.Windows.Forms.Control).Name
        SeleccionarLinea(mNombre.Substring(1, mNombre.Length - 1))
        AppUtilities.StartFocusTimer(MainPanel, False)
        ' Clicking a label selects the row and opens it at once.
        CargarDocumento(False)
    End Sub

    '''' <summary>                                                                                                                                        
    '''' abrir la ventana de edición del documento seleccionado                                                                                                                                 
    '''' </summary>                                                                                                                                                            
    Public Sub CargarDocumento(ByVal Nuevo As Boolean)
        ' A new document is built from the entity fields. An existing one is taken from the
        ' selection, and its pages are read from its content table the first time. Then the modal
        ' editor runs, and saves and cancels are routed back to GuardarCambios and
        ' CancelarCambios.
        Dim nLinea As Integer
        Dim Documento As celDocumento
        Dim frStatus As frmProgreso = Nothing
        If Nuevo Then
            ' Crear nueva
            Documento = New celDocumento(Me)
            Documento.IndiceObjetoPertenece = EntidadIndice
            Documento.TipoObjetoPertenece = EntidadTipo
            Documento.TipoContenido = Estructuras.grTipoContenido.Ninguno
            ' A negative random id keeps a new document out of the Indice > 0 clean-up in
            ' GuardarCambios until the header insert returns its real id.
            Documento.Indice = -(Rnd() * 5000000)
            Documento.Tabla = "doc_objetoscapturados" & Format(Int(Now.Month / 3), "00") & Now.Year
            Documento.NombreUsuario = SecurityProbe.CurrentUser.Nombre

            ' Preguntar_ sino existe la tabla nueva para el documento entonces crearla
            With AppUtilities.Connection.Consultar("SELECT id_objetodoc FROM " & Documento.Tabla & " LIMIT 1", True)
                If .Rows.Count = 0 Then
                    CrearTablaDocumentos(Documento.Tabla)
                End If
            End With

        Else
            ' The progress window exists only for documents that were already listed, and it is
            ' disposed on every exit path.
            frStatus = New frmProgreso


            ' Si no hay linea seleccionada no hace nada

            ' Validar si no ha sido cargado ----------------------------------------------
            nLinea = LineaSeleccionada
            ' With no selected row there is nothing to open.
            If nLinea = 0 Then
                frStatus.Dispose()
                Exit Sub
            End If
            Documento = CType(Documentos(nLinea), celDocumento)
            ' Pages are fetched only while the document holds none in memory; later openings reuse
            ' the pages already loaded.
            If Documento.TotalPaginas = 0 Then

                frStatus.Show(Me.FindForm)
                frStatus.Refresh()
                With AppUtilities.Connection.Consultar("SELECT id_objetodoc FROM " & Documento.Tabla & " LIMIT 1", True)
                    If .Rows.Count = 0 Then
                        CrearTablaDocumentos(Documento.Tabla)
                    End If
                End With
                ' Ordering by paginadoc rebuilds pages, or PDF chunks, in the order GuardarCambios
                ' wrote them; the row count sets the progress range.
                With AppUtilities.Connection.Consultar("SELECT datos,paginadoc FROM " & Documento.Tabla & " WHERE id_objetodoc=" & CStr(Documento.Indice) & " ORDER BY paginadoc", True)
                    frStatus.Item(1) = .Rows.Count
                    frStatus.Refresh()
                    ' A PDF is stored as 1,000,000-byte chunks, so its rows are joined back into a
                    ' single page. Other content keeps one page per row. Pages enter with
                    ' Modificado 0, so an unchanged save rewrites nothing.
                    If Documento.TipoContenido = Estructuras.grTipoContenido.PDF Then
                        ' Guardar en un buffer y escribir en uno solo
                        Dim Buffer As New IO.MemoryStream
                        Dim Datos As Byte()
                        For Each Registro As DataRow In .Rows
                            frStatus.Avanzar()
                            Datos = CType(Registro.Item("datos"), Byte())
                            Buffer.Write(Datos, 0, Datos.Length)
                        Next
                        Documento.AgregarPagina(Buffer.ToArray, 0)
                        Buffer.Dispose()

                    Else
                        For Each Registro As DataRow In .Rows
                            frStatus.Avanzar()
                            Documento.AgregarPagina(CType(Registro.Item("datos"), Byte()), 0)
                        Next
                    End If
                End With
            End If
        End If

        ' Abrir la ventana --------------------------------------------------
        Using mDoc As New frmDocumentacion
            With mDoc
                ' The handlers are attached before Cargar so that saving or cancelling inside the
                ' editor reaches this control. They are removed below so the closed window does
                ' not keep calling it.
                AddHandler mDoc.Guardar, AddressOf GuardarCambios
                AddHandler mDoc.Cancelar, AddressOf CancelarCambios
                .Cargar(BarraIndiceEmpresa, Documento, mMostrarGuardar, EntidadTipoObjetoPertenece, Me, EntidadEsModificable)
                If Not frStatus Is Nothing Then frStatus.Dispose()
                AppUtilities.CenterFormOver(Me.FindForm, mDoc)
                .ShowDialog(Me.FindForm)
                ' After ShowDialog returns, the loop still waits while Abierto is True. Each turn
                ' pumps messages with DoEvents and sleeps SessionNumber milliseconds, and
                ' GeneralHabilitado brackets the whole wait.
                RaiseEvent GeneralHabilitado(False)
                Do While .Abierto
                    System.Windows.Forms.Application.DoEvents()
                    System.Threading.Thread.Sleep(AppUtilities.SessionNumber)
                Loop
                RaiseEvent GeneralHabilitado(True)
                Select Case EntidadTipoObjetoPertenece
                    Case Estructuras.dcTipoObjeto.Autorizacion
                        ' For the authorization owner, opening a document that has no state while
                        ' saving is allowed marks it Autorizado. The event goes out only if the
                        ' document is stored (Contenido 2).
                        If Documento.MostrarEstado = Estructuras.flEstadoPaso.SinEstado And mMostrarGuardar Then
                            ' Se cambia a autorizado el estado
                            Documento.MostrarEstado = Estructuras.flEstadoPaso.Autorizado
                            If Documento.Contenido = 2 Then
                                RaiseEvent CambioEstado(Documento.Indice, Documento.MostrarEstado)

                            End If
                        End If
                End Select
                RemoveHandler mDoc.Guardar, AddressOf GuardarCambios
                RemoveHandler mDoc.Cancelar, AddressOf CancelarCambios
                ' A new document that ended without pages is thrown away instead of staying in
                ' memory.
                If Nuevo AndAlso Documento.TotalPaginas = 0 Then Documento.Dispose()
            End With
        End Using



    End Sub

    ''' <summary>
    ''' Creates a content table with MySQL syntax: an auto-increment id, the owning object, the
    ''' blob, its length, the content type and the page number.
    ''' </summary>
    Private Sub CrearTablaDocumentos(ByVal Nombre As String)
        Dim mCom As String = "CREATE TABLE `" & Nombre & "` (" & _
          "`id_objetodoc` bigint(15) NOT NULL auto_increment," & _
          "`id_objeto` bigint(15) NOT NULL," & _
          "`datos` longblob NOT NULL default 0," & _
          "`long` bigint(15) NOT NULL default 0," & _
          "`tipo_contenido` tinyint(3) unsigned NOT NULL default 0," & _
          "`paginadoc` int(15) NOT NULL default 0," & _
          "PRIMARY KEY  (`id_objetodoc`)," & _
      "KEY `id_objetodoc` (`id_objetodoc`) USING BTREE ) AUTO_INCREMENT=1 ;"
        AppUtilities.Connection.Ejecutar(mCom, False)
    End Sub

    ''' <summary>
    ''' Resets every page mark to 0 so that a later GuardarCambios treats all pages as unchanged and
    ''' writes none of them.
    ''' </summary>
    Private Sub CancelarCambios(ByVal Documento As celDocumento)
        For Each Pagina As celPaginaDocumento In Documento.Paginas
            Pagina.Modificado = 0
        Next
    End Sub
    ''' <summary>
    ''' Muestra u oculta las opciones de guardado
    ''' </summary>
    ''' <param name="Valor"></param>
    ''' <remarks></remarks>
    Public Sub MostrarGuardar(ByVal Valor As Boolean)
        ' Stores the flag for CargarDocumento and shows or hides the add, delete and change
        ' buttons together.
        mMostrarGuardar = Valor
        AppUtilities.SetToolItemVisible(Toolbar, conMenuAgregar, Valor, False)
        AppUtilities.SetToolItemVisible(Toolbar, conMenuEliminar, Valor, False)
        AppUtilities.SetToolItemVisible(Toolbar, conMenuCambiar, Valor, False)
    End Sub

    ''' <summary>
    ''' Guarda la información
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Guardar(ByVal TipoObjeto As Estructuras.dcTipoObjeto, ByVal IndiceEntidad As Long)
        ' Gives every document of this type the entity id and saves it even without editor
        ' changes. This writes documents that got Contenido 1 because the entity had no id yet.
        Dim Documento As celDocumento
        For Each Documento In Documentos
            If Documento.TipoObjetoPertenece = TipoObjeto Then
                Documento.IndiceObjetoPertenece = IndiceEntidad
                Documento.TipoObjetoPertenece = TipoObjeto
                GuardarCambios(Documento, True)
            End If
        Next
    End Sub

    ''' <summary>
    ''' AunSincontenido is True from Guardar and False when the editor saves. Without content, the
    ''' stored copy is cleared. With content, the header row is upserted, changed pages are written,
    ''' removed pages are dropped and rows left over are deleted, inside a transaction unless one is
    ''' already open.
    ''' </summary>
    Private Sub GuardarCambios(ByVal Documento As celDocumento, ByVal AunSincontenido As Boolean)
        ' Guardar los datos -----------------------------------------------------------
        Dim mObjeto As DataRow
        Select Case EntidadTipoObjetoPertenece
            Case Estructuras.dcTipoObjeto.ConfigurarActividad
                ' With a ConfigurarActividad owner, saves from the editor are ignored; only
                ' Guardar writes.
                If AunSincontenido = False Then Exit Sub
        End Select

        ' An entity without an id can't own rows yet, so the document is only marked pending
        ' (Contenido 1) and nothing is written.
        If Documento.IndiceObjetoPertenece = 0 Then
            Documento.Contenido = 1
        Else

            ' Si no tiene contenido no guradarlo
            If Documento.TipoContenido = Estructuras.grTipoContenido.Ninguno Then

                ' Eliminar cualquier registro dejándolo en 0
                Documento.MostrarEstado = Estructuras.flEstadoPaso.SinEstado
                ' A positive Indice means a stored copy exists: its header is set to estado 0 and
                ' its blobs are deleted. The negative ids of new documents skip both statements.
                If Documento.Indice > 0 Then
                    AppUtilities.Connection.Ejecutar("UPDATE doc_objetosguardados SET estado=0 WHERE id_objetodoc=" & CStr(Documento.Indice), False)
                    AppUtilities.Connection.Ejecutar("DELETE FROM " & Documento.Tabla & " WHERE id_objetodoc=" & CStr(Documento.Indice), False)
                End If
                Documento.Contenido = 0
                Documento.Fecha = Nothing
                ' Fixed-list owners keep the now empty row and reselect it; other owners remove it
                ' by its "D" key and select the first remaining row.
                Select Case EntidadTipoObjetoPertenece
                    Case Estructuras.dcTipoObjeto.Empresa, Estructuras.dcTipoObjeto.Personal, Estructuras.dcTipoObjeto.Actividad, Estructuras.dcTipoObjeto.ConfigurarActividad
                        RaiseEvent CambioEstado(Documento.Indice, Documento.MostrarEstado)
                        SeleccionarLinea(Documento.Nombre)
                    Case Else
                        If Documentos.Contains("D" & CStr(Documento.Indice)) Then Documentos.Remove("D" & CStr(Documento.Indice))
                        Documento.Dispose()
                        If Documentos.Count > 0 Then
                            SeleccionarLinea(CType(Documentos.Item(1), celDocumento).Nombre)
                        Else
                            SeleccionarLinea(String.Empty)
                        End If
                End Select

            Else
                Dim mEstaTransaccion As Boolean = False

                ' A transaction is started, and committed below, only when none is running; a save
                ' inside an outer transaction leaves the commit to its caller.
                If Not AppUtilities.Connection.ProcesoTransaccion Then
                    AppUtilities.Connection.Ejecutar("BEGIN", False)
                    mEstaTransaccion = True
                End If

                ' Upserts the header: a new row is added when the id is not found, as with a new
                ' document's negative id. The name "contenido" ties this table to the Guardar
                ' calls that write it.
                Using mRes As DataTable = AppUtilities.Connection.Consultar("SELECT * FROM doc_objetosguardados WHERE id_objetodoc=" & CStr(Documento.Indice), "contenido", True, True)
                    With mRes
                        If .Rows.Count = 0 Then
                            mObjeto = .NewRow
                            .Rows.Add(mObjeto)
                        Else
                            mObjeto = .Rows(0)
                        End If
                        mObjeto("id_tipodocumento") = Documento.IndiceTipoDocumentoEscaneado
                        mObjeto("id_objeto") = Documento.IndiceObjetoPertenece
                        mObjeto("tipo_contenido") = Documento.TipoContenido
                        mObjeto("fecha") = Now
                        mObjeto("tipo_objeto") = Documento.TipoObjetoPertenece
                        mObjeto("nombre_archivo") = Documento.NombreArchivo
                        mObjeto("doblepagina") = Documento.TotalPaginas
                        mObjeto("tabla") = Documento.Tabla
                        mObjeto("id_paso") = Documento.IndiceActividad
                        mObjeto("id_sublinea") = Documento.IndiceSubLinea
                        mObjeto("id_usuario") = SecurityProbe.CurrentUser.ID

                        AppUtilities.Connection.Guardar("contenido", True)
                        ' After Guardar the row carries the stored id_objetodoc, which replaces
                        ' Indice and is then used for the page rows and the list key.
                        Documento.Indice = CLng(mObjeto("id_objetodoc"))
                        Documento.Fecha = CDate(mObjeto("fecha"))
                        Documento.Contenido = 2
                    End With
                End Using

                ' Guardar el las paginas
                '---------------------------------------------------------------------------------
                Using mContenido As DataTable = AppUtilities.Connection.Consultar("SELECT id_objetodoc, paginadoc FROM " & Documento.Tabla & " WHERE id_objetodoc = " & CStr(Documento.Indice) & " ORDER BY paginadoc", "contenido", True, True)
                    Dim cPaginaReal As Integer = 0
                    Dim Pagina As celPaginaDocumento
                    Dim mCont As Integer = 1
                    ' Para cada página de esta memoria
                    Do While mCont <= Documento.Paginas.Count
                        Pagina = CType(Documento.Paginas.Item(mCont), celPaginaDocumento)
                        Select Case Pagina.Modificado
                            Case 0
                                ' no se rehizo y apunta al lado
                                cPaginaReal = cPaginaReal + 1
                            Case 1
                                ' Guardar a la memoria continua
                                Dim strPaginaDocumento As IO.MemoryStream
                                Dim DatosArchivo() As Byte
                                If Documento.TipoContenido = Estructuras.grTipoContenido.PDF Then
                                    strPaginaDocumento = New IO.MemoryStream(Pagina.Datos)
                                    Dim Tamaño As Integer
                                    DatosArchivo = New Byte() {}
                                    ' The PDF is cut into 1,000,000-byte slices, one row each. For
                                    ' 2,500,000 bytes the slices start at 0, 1,000,000 and
                                    ' 2,000,000, and the last one is 500,000 bytes long, filling
                                    ' three consecutive paginadoc slots.
                                    For PosicionArchivo As Long = 0 To strPaginaDocumento.Length - 1 Step 1000000
                                        If PosicionArchivo + 1000000 - 1 <= strPaginaDocumento.Length - 1 Then
                                            Tamaño = 1000000
                                        Else
                                            Tamaño = CInt(strPaginaDocumento.Length - PosicionArchivo)
                                        End If
                                        ReDim DatosArchivo(Tamaño - 1)
                                        strPaginaDocumento.Read(DatosArchivo, 0, Tamaño)
                                        With mContenido
                                            If cPaginaReal <= .Rows.Count - 1 Then
                                                mObjeto = .Rows(cPaginaReal)
                                            Else
                                                mObjeto = .NewRow
                                                .Rows.Add(mObjeto)
                                            End If
                                            mObjeto("id_tipodocumento") = Documento.Indice
                                            mObjeto("datos") = DatosArchivo
                                            mObjeto("long") = DatosArchivo.Length
                                            mObjeto("tipo_contenido") = Documento.TipoContenido
                                            mObjeto("paginadoc") = cPaginaReal
                                            AppUtilities.Connection.Guardar("contenido", False)
                                            cPaginaReal = cPaginaReal + 1
                                        End With
                                    Next
                                    strPaginaDocumento.Close()
                                    strPaginaDocumento.Dispose()
                                    strPaginaDocumento = Nothing
                                Else
                                    With mContenido
                                        If cPaginaReal <= .Rows.Count - 1 Then
                                            mObjeto = .Rows(cPaginaReal)
                                        Else
                                            mObjeto = .NewRow
                                            .Rows.Add(mObjeto)
                                        End If
                                        mObjeto("id_tipodocumento") = Documento.Indice
                                        mObjeto("datos") = Pagina.Datos
                                        mObjeto("long") = Pagina.Datos.Length
                                        mObjeto("tipo_contenido") = Documento.TipoContenido
                                        mObjeto("paginadoc") = cPaginaReal
                                        AppUtilities.Connection.Guardar("contenido", False)
                                        cPaginaReal = cPaginaReal + 1
                                    End With
                                End If
                            Case 2
                                ' Borrar el archivo
                                Pagina.Dispose()
                                ' After the removal the counter steps back so the page that
                                ' shifted into this position is processed next.
                                Documento.Paginas.Remove(mCont)
                                mCont = mCont - 1
                        End Select
                        mCont = mCont + 1
                    Loop
                    ' Flushes the pending rows; any stored rows from cPaginaReal onward are then
                    ' deleted. With five old rows and three pages written, rows 3 and 4 go.
                    AppUtilities.Connection.Guardar("contenido", True)
                    For mFila As Integer = cPaginaReal To mContenido.Rows.Count - 1
                        AppUtilities.Connection.Ejecutar("DELETE FROM " & Documento.Tabla & " WHERE id_objetodoc=" & CStr(mContenido.Rows(mFila).Item("id_objetodoc")), False)
                    Next
                End Using

                Documento.MostrarEstado = Estructuras.flEstadoPaso.SinEstado
                Select Case EntidadTipoObjetoPertenece
                    Case Estructuras.dcTipoObjeto.Empresa, Estructuras.dcTipoObjeto.Personal, Estructuras.dcTipoObjeto.Actividad, Estructuras.dcTipoObjeto.ConfigurarActividad
                        ' Fixed-list owners report a save with fixed values rather than the
                        ' document's own state.
                        RaiseEvent Guardado(1, Estructuras.flEstadoPaso.Autorizado, Now, True)

                    Case Else
                        ' Agregar a la colección de documentos
                        If Not Documentos.Contains("D" & CStr(Documento.Indice)) Then
                            Documentos.Add(Documento, "D" & CStr(Documento.Indice))
                            RaiseEvent GuardarActividad(Documento.Nombre, Documento.Indice)
                        End If
                End Select
                ' Commits only a transaction opened by this call, after the list and events are
                ' updated.
                If mEstaTransaccion Then AppUtilities.Connection.Ejecutar("COMMIT", False)

                SeleccionarLinea(Documento.Nombre)

                ' Mandar evento de modificación de datos con el puro hecho de haberlo modificado    
                RaiseEvent Modificado(True)
                ' Revisado fires only if no listed row has a Contenido other than 2; a single
                ' empty or pending row holds it back.
                Dim TotalModificado As Byte = 0
                For Each Doc As celDocumento In Documentos
                    If Doc.Contenido <> 2 Then TotalModificado = 1
                Next
                If TotalModificado = 0 Then RaiseEvent Revisado()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Works on the selected row, asks for confirmation, then marks the header with estado 0 and
    ''' deletes the blobs. Fixed-list owners keep an empty row; other owners remove and dispose it.
    ''' In both cases CambioEstado is raised last.
    ''' </summary>
    Private Sub EliminarDocumento()
        Dim nLinea As Integer
        Dim Documento As celDocumento
        nLinea = LineaSeleccionada
        If nLinea = 0 Then Exit Sub
        Documento = CType(Documentos(nLinea), celDocumento)
        Dim mCaption As String = Nombre
        Dim mMensaje As String = pregEliminarDocumento
        ' Preguntar en modificacion
        If MsgBox(AppUtilities.GetMessage(mCaption, mMensaje, 5, String.Empty), MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo, AppUtilities.CurrentUserName) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' Same clean-up that GuardarCambios runs when a document is left without content.
        AppUtilities.Connection.Ejecutar("UPDATE doc_objetosguardados SET estado=0 WHERE id_objetodoc=" & CStr(Documento.Indice), False)
        AppUtilities.Connection.Ejecutar("DELETE FROM " & Documento.Tabla & " WHERE id_objetodoc=" & CStr(Documento.Indice), False)
        Select Case EntidadTipoObjetoPertenece
            Case Estructuras.dcTipoObjeto.Empresa, Estructuras.dcTipoObjeto.Personal, Estructuras.dcTipoObjeto.Actividad, Estructuras.dcTipoObjeto.ConfigurarActividad
                Documento.Contenido = 0
                Documento.TipoContenido = Estructuras.grTipoContenido.Ninguno
                Documento.Fecha = Nothing
                Documento.BorrarPaginas()
                Documento.MostrarEstado = Estructuras.flEstadoPaso.SinEstado
                SeleccionarLinea(Documento.Nombre)

            Case Else
                Documentos.Remove("D" & CStr(Documento.Indice))
                Documento.Dispose()
                If Documentos.Count > 0 Then
                    SeleccionarLinea(CType(Documentos.Item(1), celDocumento).Nombre)
                Else
                    SeleccionarLinea(String.Empty)
                End If

        End Select
        RaiseEvent CambioEstado(Documento.Indice, Documento.MostrarEstado)
    End Sub

    ''' <summary>
    ''' Only key-down messages (256 is WM_KEYDOWN, 260 is WM_SYSKEYDOWN) are handled, and only while
    ''' the control is enabled.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Not Me.Enabled Then Return MyBase.ProcessCmdKey(msg, keyData)
        If msg.Msg = 256 Or msg.Msg = 260 Then
            ' Este evento es del teclado
            Dim Sel As Integer = LineaSeleccionada
            Select Case keyData
                Case Keys.Down
                    ' Siguiente elemento
                    If Sel + 1 <= Documentos.Count Then
                        Sel = Sel + 1
                        LineaSeleccionada = Sel
                        Return True
                    End If
                Case Keys.Up
                    ' Elemento anterior
                    If Sel - 1 >= 1 Then
                        Sel = Sel - 1
                        LineaSeleccionada = Sel
                        Return True
                    End If
                ' Enter opens the selected document and still passes the key on to the base
                ' handler.
                Case Keys.Enter
                    ' Abrir el documento seleccionado
                    CargarDocumento(False)
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' Only the authorization owner reacts. The sender's name minus its first character identifies
    ''' the row, and only stored documents (Contenido 2) can change. Checked means Autorizado,
    ''' unchecked means Declinado, and the event fires only when the state really changes.
    ''' </summary>
    Private Sub ClicCheck(ByVal sender As Object, ByVal e As System.EventArgs)
        If EntidadTipoObjetoPertenece <> Estructuras.dcTipoObjeto.Autorizacion Then Exit Sub
        Dim Documento As celDocumento
        Dim mNombre As String = CType(sender, System.Windows.Forms.Control).Name
        mNombre = mNombre.Substring(1, mNombre.Length - 1)
        For Each Documento In Documentos
            If Documento.Contenido = 2 Then
                If Documento.Nombre = mNombre Then
                    ' Se encontro el documento seleccionado
                    ' Validar el estado a cambiar
                    Dim Estado As Estructuras.flEstadoPaso = Documento.MostrarEstado
                    If CType(sender, System.Windows.Forms.CheckBox).Checked Then
                        Documento.MostrarEstado = Estructuras.flEstadoPaso.Autorizado
                    Else
                        Documento.MostrarEstado = Estructuras.flEstadoPaso.Declinado
                    End If
                    ' Si es diferente mandar evento
                    If Estado <> Documento.MostrarEstado Then
                        RaiseEvent CambioEstado(Documento.Indice, Documento.MostrarEstado)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shows or hides the authorization check box of every row; does nothing before the list
    ''' exists.
    ''' </summary>
    Public Sub OcultarEstado(ByVal Valor As Boolean)
        If Documentos Is Nothing Then Exit Sub
        For Each Documento As celDocumento In Documentos
            Documento.OcultarEstado(Valor)
        Next
    End Sub
    ''' <summary>
    ''' Exposes the toolbar so the host can add or arrange its own items.
    ''' </summary>
    Public ReadOnly Property BarraBotones() As System.Windows.Forms.ToolStrip
        Get
            Return Me.Toolbar
        End Get
    End Property

    ''' <summary>
    ''' Selects the first row when there is one, so keyboard navigation starts at the top.
    ''' </summary>
    Public Sub DarFoco()
        AppUtilities.StartFocusTimer(MainPanel, False)
        If Documentos.Count > 0 Then
            LineaSeleccionada = 1
        End If
    End Sub

    ''' <summary>
    ''' Reads the button's visibility; when the lookup fails, as before ColocarBarraOpciones has
    ''' built the toolbar, it reports False.
    ''' </summary>
    Public Property BotonAgregar() As Boolean
        Get
            Try
                Return Me.Toolbar.Items.Item(conMenuAgregar).Visible
            Catch ex As Exception
                Return False
            End Try
        End Get
        Set(ByVal Value As Boolean)
            AppUtilities.SetToolItemVisible(Me.Toolbar, conMenuAgregar, Value, True)
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as BotonAgregar, for the delete button.
    ''' </summary>
    Public Property BotonEliminar() As Boolean
        Get
            Try
                Return Me.Toolbar.Items.Item(conMenuEliminar).Visible
            Catch ex As Exception
                Return False
            End Try
        End Get
        Set(ByVal Value As Boolean)
            AppUtilities.SetToolItemVisible(Me.Toolbar, conMenuEliminar, Value, True)
        End Set
    End Property

#Region " Clases"
    Partial Public Class celDocumento
        Implements System.IDisposable
        ''' <summary>
        ''' celDocumento is one list row: document data from the database, its pages in memory and
        ''' the panel that draws the row. Most plain fields are read and written directly by the
        ''' enclosing control.
        ''' </summary>
        Public Multipagina As Boolean
        Public DoblePagina As Boolean
        ''' <summary>
        ''' id_objetodoc of the header row in doc_objetosguardados; it is negative for a new unsaved
        ''' document and becomes part of the list key once saved.
        ''' </summary>
        Public Indice As Long
        Public IndiceTipoDocumentoEscaneado As Long
        Public mSeleccionado As Boolean
        ''' <summary>
        ''' Row panel; its child controls are named with a prefix plus mNombre, and the property
        ''' setters find them by that name.
        ''' </summary>
        Public Panel As System.Windows.Forms.Panel
        Public TipoContenido As Estructuras.grTipoContenido
        ''' <summary>
        ''' Pages as celPaginaDocumento, keyed by each page's generated Nombre and read in 1-based
        ''' order.
        ''' </summary>
        Public Paginas As Collection
        ''' <summary>
        ''' Content table holding the page blobs; for new documents its name ends in the quarter and
        ''' year.
        ''' </summary>
        Public Tabla As String
        Public TipoObjetoPertenece As Estructuras.dcTipoObjeto
        Public IndiceObjetoPertenece As Long
        Public Ancho As Integer
        Public Alto As Integer
        Public IndiceActividad As Long
        Public NombreArchivo As String
        Public IndiceSubLinea As Long
        Private mMostrarEstado As Estructuras.flEstadoPaso
        Private Documentacion As ocxDocumentacion
        Private chkAutorizado As System.Windows.Forms.CheckBox
        Private mDisposedValue As Boolean
        ''' <summary>
        ''' The setter acts only for the authorization owner; for any other owner the value is not
        ''' stored and the getter keeps returning the previous one.
        ''' </summary>
        Public Property MostrarEstado() As Estructuras.flEstadoPaso
            Get
                Return mMostrarEstado
            End Get
            Set(ByVal Valor As Estructuras.flEstadoPaso)
                ' Determinar la apariencia de este control 
                Select Case Documentacion.EntidadTipoObjetoPertenece
                    Case Estructuras.dcTipoObjeto.Autorizacion
                        mMostrarEstado = Valor
                        ' Sino tiene estado borrar el control de autorización 
                        If mMostrarEstado = Estructuras.flEstadoPaso.SinEstado Or Contenido <> 2 Then
                            chkAutorizado.Visible = False
                        Else
                            chkAutorizado.Visible = True
                        End If
                        chkAutorizado.Checked = (mMostrarEstado = Estructuras.flEstadoPaso.Autorizado)
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Hides the check box when Valor is True; this ignores the state rules in MostrarEstado.
        ''' </summary>
        Public Sub OcultarEstado(ByVal Valor As Boolean)
            chkAutorizado.Visible = Not Valor
        End Sub

        ''' <summary>
        ''' Selection swaps the panel between highlight colours and transparent, and recolours only
        ''' its Label children to match.
        ''' </summary>
        Public Property Seleccionado() As Boolean
            Get
                Return mSeleccionado
            End Get
            Set(ByVal Valor As Boolean)
                mSeleccionado = Valor
                If Not mSeleccionado Then
                    Panel.BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Transparent)
                    Dim Control As Windows.Forms.Control
                    For Each Control In Panel.Controls
                        If TypeOf Control Is System.Windows.Forms.Label Then
                            Control.ForeColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.ControlText)
                        End If
                    Next
                Else
                    Panel.BackColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.Highlight)

                    For Each Control As Windows.Forms.Control In Panel.Controls
                        If TypeOf Control Is System.Windows.Forms.Label Then
                            Control.ForeColor = System.Drawing.Color.FromKnownColor(Drawing.KnownColor.HighlightText)
                        End If
                    Next
                End If
            End Set
        End Property
        Private mContdocumento As Byte
        ''' <summary>
        ''' Contenido is 0 for empty, 1 for pending until the entity has an id, and 2 for stored.
        ''' The status image shows nothing for 0 and the same programmed icon for both 1 and 2.
        ''' </summary>
        Public Property Contenido() As Byte
            Get
                Return mContdocumento
            End Get
            Set(ByVal Valor As Byte)
                mContdocumento = Valor
                Dim Control As System.Windows.Forms.PictureBox = CType(Panel.Controls.Item(prefImagenVerEstado & mNombre), System.Windows.Forms.PictureBox)
                Select Case mContdocumento
                    Case 0  ' Nada
                        Control.Image = AppUtilities.Icons.IconosEstado.Images.Item(BarraEstadoNada)
                    Case 1, 2

                        Control.Image = AppUtilities.Icons.IconosEstado.Images.Item(BarraEstadoProgramado)
                End Select
                Control = Nothing
            End Set
        End Property

        Private mNombreDocumento As String
        ''' <summary>
        ''' Setting the name also updates the row's name label.
        ''' </summary>
        Public Property NombreDocumento() As String
            Get
                Return mNombreDocumento
            End Get
            Set(ByVal Valor As String)
                mNombreDocumento = Valor
                Panel.Controls.Item(prefTextoNombre & mNombre).Text = Valor
            End Set
        End Property

        Private mNombreUsuario As String
        ''' <summary>
        ''' Setting the name also updates the row's version label, which holds the saving user.
        ''' </summary>
        Public Property NombreUsuario() As String
            Get
                Return mNombreUsuario
            End Get
            Set(ByVal Valor As String)
                mNombreUsuario = Valor
                Panel.Controls.Item(prefTextoversión & mNombre).Text = Valor
            End Set
        End Property

        Private mFecha As Date
        ''' <summary>
        ''' Declared as Object so Nothing can be passed: that blanks the date label but leaves
        ''' mFecha at its last value.
        ''' </summary>
        Public Property Fecha() As Object
            Get
                Return mFecha
            End Get
            Set(ByVal Valor As Object)
                If Valor Is Nothing Then
                    Panel.Controls.Item(prefTextoFechaGuardado & mNombre).Text = String.Empty
                Else
                    mFecha = CDate(Valor)
                    Panel.Controls.Item(prefTextoFechaGuardado & mNombre).Text = AppUtilities.FormatFieldValue(Valor, Estructuras.tvTipoCampo.Fecha, 0, True, False)
                End If
            End Set
        End Property

        Private mNombre As String
        ''' <summary>
        ''' Identifies the row's child controls and is what SeleccionarLinea and the click handlers
        ''' compare against.
        ''' </summary>
        Public ReadOnly Property Nombre() As String
            Get
                Return mNombre
            End Get
        End Property

        ''' <summary>
        ''' Adds a page with a freshly generated unique name. Loaded pages pass Modificado 0; a
        ''' caller passing 1 makes GuardarCambios write the page.
        ''' </summary>
        Public Sub AgregarPagina(ByVal Buffer As Byte(), ByVal Modificado As Byte)
            Dim Pag As New celPaginaDocumento(Me)
            Pag.Datos = Buffer
            Pag.Modificado = Modificado
            Paginas.Add(Pag, Pag.Nombre)
            Pag = Nothing
        End Sub

        ''' <summary>
        ''' nPagina is a 1-based collection index; the page is disposed before it is removed.
        ''' </summary>
        Public Sub QuitarPagina(ByVal nPagina As Integer)
            CType(Paginas.Item(nPagina), celPaginaDocumento).Dispose()
            Paginas.Remove(nPagina)
        End Sub
        ''' <summary>
        ''' Returns the byte array held by the page itself.
        ''' </summary>
        Public Function ObtenerPagina(ByVal nPagina As Integer) As Byte()
            Return CType(Paginas.Item(nPagina), celPaginaDocumento).Datos
        End Function

        Public ReadOnly Property TotalPaginas() As Integer
            Get
                Return Paginas.Count
            End Get
        End Property

        ''' <summary>
        ''' Disposes pages from the last one backwards, then clears the collection; it does nothing
        ''' if Paginas was never created.
        ''' </summary>
        Public Sub BorrarPaginas()
            If Paginas Is Nothing Then Exit Sub
            Do While Me.Paginas.Count > 0
                CType(Me.Paginas.Item(Me.Paginas.Count()), celPaginaDocumento).Dispose()
                Me.Paginas.Remove(Me.Paginas.Count())
            Loop
            Me.Paginas.Clear()
        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
    End Class
    ''' <summary>
    ''' One page of a document. Modificado tells GuardarCambios what to do: 0 keep the stored row, 1
    ''' write Datos, 2 remove the page.
    ''' </summary>
    Public Class celPaginaDocumento
        Implements System.IDisposable
        Public Datos As Byte()
        Public Modificado As Byte = 0
        Private mNombre As String
        Private mDocumento As celDocumento
        Private mDisposedValue As Boolean = False        ' To detect redundant calls

        ''' <summary>
        ''' Rnd(-1) resets the random generator and Randomize reseeds it with the current page
        ''' count, so the first candidate depends only on how many pages exist. Names are "D" plus a
        ''' hexadecimal number from 1 to 5,000,000, and a candidate is redrawn while another page
        ''' already uses it.
        ''' </summary>
        Public Sub New(ByVal mClase As celDocumento)
            mDocumento = mClase
            ' Generar el nombre
            Rnd(-1)
            Randomize(mDocumento.Paginas.Count)
            Dim mValor As String
            Do
                mValor = "D" & Hex(Int(Rnd() * 5000000) + 1)
                For Each Pag As celPaginaDocumento In mDocumento.Paginas
                    ' The jump lands just before Loop, so a clash draws another candidate instead
                    ' of leaving the Do.
                    If Pag.Nombre = mValor Then GoTo Repetir
                Next
                Exit Do
Repetir:
            Loop
            mNombre = mValor
        End Sub

        Public ReadOnly Property Nombre() As String
            Get
                Return mNombre
            End Get
        End Property

        ''' <summary>
        ''' Only sets the disposed flag; the page data stays referenced by Datos.
        ''' </summary>
        Protected Overridable Overloads Sub Dispose( _
                    ByVal disposing As Boolean)
            mDisposedValue = True
        End Sub

        Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub

    End Class
#End Region

End Class
