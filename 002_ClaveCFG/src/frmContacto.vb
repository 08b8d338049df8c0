Partial Public Class frmContacto

    'Se utiliza para controlar que todos los campos de tipo objeto de la pantalla tengan el mismo tipo de objeto
    Private mTipoCliente As DrataLor.Estructuras.dcTipoObjeto
    'Se carga con una Entidad o Alternativo


#Region "CARGA DE CONTENIDOS"

    'Llena las listas de la ventana y asigna la RUTA de los botones
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoCliente As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        ' The field must be reached through Me because the parameter of the same name hides it. It
        ' is stored as dcTipoObjeto for the Select in CargarBotones(0).
        MyBase.Cargar(mIndice, mEmpresa, mTipoCliente, Opcion2, mTipoObjetoPropietario)

        '------------------- INICIALIZA LAS VARIABLES PRIVADAS DE LA VENTANA --------------------------
        Me.mTipoCliente = CType(mTipoCliente, DrataLor.Estructuras.dcTipoObjeto)

        '------------------- CARGA LOS CONTENIDOS DE LA VENTANA ---------------------------------------
        CargarBotones(0)
        '-------------------------- ACABA LA CARGA DEL FORMULARIO -------------------------------------
        TerminarCarga()
        TituloVentana(Me.TitleBox)
    End Sub


    'Muestra los contenidos de la ficha recibida
    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True across the list and data loading and is cleared before the base
        ' FichaClick runs.
        Cargando = True

        'CARGA LAS FICHAS SI ES NECESARIO Y FIJA POSICION PARA ALTAS DE REFERENCIAS
        CargarBotones(IndiceContenido)

        'CARGA LOS DATOS DEL CONTENIDO CORRESPONDIENTE
        CargarFicha(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(Me.TitleBox, False)
            Case 2

        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    'Cargar Botones
    Private Sub CargarBotones(ByVal IndiceContenido As Long)
        ' Content 0 is the one-time setup from Cargar. It sets icons, the toolbar, and the
        ' attachments menu, and leaves before any record-list flag is touched.
        If IndiceContenido = 0 Then
            Me.RemoveButton.Image = FormManager.Functions.IconosGeneral.Images("T01_Eliminar")
            Me.AddButton.Image = FormManager.Functions.IconosGeneral.Images("T01_Agregar")

            'Carga los botones de la barra de herramientas
            BotonGeneral(MainToolStrip)

            ' The attachments menu option is only added while the record list is empty.
            If GetRecordList().GetItemCount() = 0 Then
                'Activa la opción de archivos adjuntos
                AgregarMenuConfig("A", 1, 1)
            End If

            Select Case Me.mTipoCliente
                Case DrataLor.Estructuras.dcTipoObjeto.Alternativa
                    Me.WarningLabel.Hide()
                    Me.TitleLabel.Text = FormManager.Languages.MensajePantallaReferencia(Nombre, "sust16", 3, String.Empty)
            End Select

            MostrarGuardar(False)
            Exit Sub
        End If

        ' Activo makes the list filling below run once per content. Without it, each FichaClick
        ' would append the five entries again.
        If GetRecordList().IsEnabledById(IndiceContenido) Then Exit Sub

        GetRecordList().SetEnabledById(IndiceContenido, True)
        Select Case IndiceContenido
            Case 1
                Dim ctlControl As Control
                For Each ctlControl In Me.FieldsPanel.Controls
                    If TypeOf ctlControl Is ComboBox Then
                        With DirectCast(ctlControl, ComboBox).Items
                            ' The five type codes go in the order 0, 2, 11, 8, 9. Index 0 is code
                            ' 0, which is the default that SelectedIndex = 0 selects here and for
                            ' new records.
                            .Add(New DrataLor.Estructuras.celValores(0, FormManager.Variables.MostrarTipoCampo(0), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                            .Add(New DrataLor.Estructuras.celValores(2, FormManager.Variables.MostrarTipoCampo(2), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                            .Add(New DrataLor.Estructuras.celValores(11, FormManager.Variables.MostrarTipoCampo(11), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                            .Add(New DrataLor.Estructuras.celValores(8, FormManager.Variables.MostrarTipoCampo(8), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                            .Add(New DrataLor.Estructuras.celValores(9, FormManager.Variables.MostrarTipoCampo(9), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                        End With

                        ' Setting SelectedIndex raises SelectedIndexChanged, so HayCambios marks
                        ' content 1 as modified during loading. Every caller that fills or resets
                        ' the lists clears Modificado(1) afterwards.
                        DirectCast(ctlControl, ComboBox).SelectedIndex = 0
                    End If
                Next
        End Select
    End Sub

    'Carga los datos del contenido recibido por parámetro
    Private Sub CargarFicha(ByVal IndiceContenido As Long)
        'Si ya se han cargado los datos del contenido
        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub

        'Si es Nuevo
        If Nuevo Then
            ' This fills the type lists if they are still empty; Activo prevents a second fill.
            CargarBotones(1)

            Me.PrimaryCombo.SelectedIndex = 0
            Me.CityCombo.SelectedIndex = 0
            Me.CurrencyCombo.SelectedIndex = 0
            Me.StateCombo.SelectedIndex = 0
            Me.DocTypeCombo.SelectedIndex = 0
            Me.PaymentCombo.SelectedIndex = 0

            ' This is reset after the SelectedIndex assignments above fired HayCambios. Otherwise
            ' an untouched new record would count as edited, and Guardar would no longer return
            ' False for it.
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)
            MostrarGuardar(True)
            Exit Sub
        End If

        Select Case IndiceContenido
            Case 1 'Datos
                'Carga los campos de la pantalla
                Using dtDatos As DataTable = FormManager.Connection.Consultar("SELECT * FROM dcContacto WHERE Indice = " & Indice, True)
                    FormManager.Connection.CargarCamposVentana(Me, Campos, dtDatos, "Contacto", False)
                End Using

                ' Attachments are the dcObjetoArchivo rows whose Empresa column holds this
                ' contact's Indice, with TipoObjeto 23, TipoPropietario 13 and Seccion 8.
                ' Comprobar queries the same four filters, so saved rows are the ones reloaded
                ' here.
                Using dtContenido As DataTable = FormManager.Connection.Consultar("SELECT Indice, Archivo, TipoObjeto, IndiceTipoObjeto, Seccion, Dia, Hora FROM dcObjetoArchivo WHERE Empresa = " & Indice & " AND TipoObjeto = " & 23 & " AND TipoPropietario = " & 13 & " AND Seccion = " & 8 & " ORDER BY Dia, Hora", True)
                    Dim lItem As ListViewItem
                    For Each Drow As DataRow In dtContenido.Rows
                        lItem = New ListViewItem

                        With lItem
                            .Text = SessionManager.DecodeText(CStr(Drow("Archivo")))
                            .Tag = CLng(Drow("IndiceTipoObjeto"))
                            ' The item key "IndiceA" plus the file index is what AgregaArchivos
                            ' checks with ContainsKey to skip duplicates. Both places must build
                            ' it the same way.
                            .Name = "IndiceA" & CStr(Drow("IndiceTipoObjeto"))
                        End With

                        'Añade el item a la lista
                        Me.ItemsListView.Items.Add(lItem)
                        lItem = Nothing
                    Next
                End Using
        End Select

        'Almacena que se ha cargado la ficha correspondiente
        GetRecordList().SetFlaggedById(IndiceContenido, False)
        GetRecordList().SetLockedById(IndiceContenido, True)
    End Sub


#End Region


#Region "GUARDAR Y MODIFICAR"

    'Invoca a guardar un contenido cuando ha sido editado
    Protected Overrides Function Guardar() As Boolean
        ' A new record with no edits is not saved, and the call reports False.
        If Nuevo And Not (GetRecordList().IsFlaggedById(1)) Then
            Return False
        End If


        'Comprueba que se haya cargado el contenido (Para evitar los contenidos NOTHING y sus errores de conversión de forma transparente)
        If Not ComprobarValidacion(1) Then Return False
        ' Validation runs first so nothing is written when a required field is missing; Comprobar
        ' performs all the writes.
        If Not Comprobar(1) Then Return False



        'Inicializar y refrescar las tablas para las altas
        If Nuevo Then
            ' After a new record is saved, the window is cleared and content 1 reloaded as a blank
            ' record. Carga is reset so CargarFicha does not exit early, and Modificado is cleared
            ' because reloading the lists sets it.
            Indice = 0
            FormManager.Functions.LimpiarVentana(Me)
            GetRecordList().SelectByNumber(1)
            GetRecordList().SetLockedById(1, False)
            CargarFicha(1)
            GetRecordList().SetFlaggedById(1, False)
        Else
            'Desactiva el botón de guardar
            MostrarGuardar(False)
            GetRecordList().SetFlaggedById(1, False)
        End If
        'Invoca al evento guardar y vuelve a cargar la ficha
        Return MyBase.Guardar()
    End Function

    'Comprueba que los contenidos obligatorios del contenido recibido tienen valores, sino se lanza un mensaje
    Private Function ComprobarValidacion(ByVal IndiceContenido As Long) As Boolean
        ' Content that was not modified passes without checks.
        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                Dim mValidacion As DrataLor.Estructuras.ValidacionCampo
                mValidacion = FormManager.Connection.ValidarCamposVentana(Me, Campos, "Contacto", False)
                If Not mValidacion.Valido Then
                    ' The content holding the invalid field is selected before the message is
                    ' shown and focus is given.
                    GetRecordList().SelectByNumber(mValidacion.IndiceContenido)
                    MsgBox(FormManager.Variables.MostrarSistema("CampoObligatorio", CInt(mValidacion.MensajeError)), MsgBoxStyle.Information, "Clave")
                    FormManager.Functions.DarFoco(mValidacion.Objeto, True)
                    Return False
                End If

                ' Each type list cboNumero1 to 6 is paired with the text box one number higher.
                ' For example, cboNumero3 with any entry but the first requires text in
                ' txtNumero4.
                For i As Integer = 1 To 6
                    If DirectCast(Me.FieldsPanel.Controls.Item("cboNumero" & i), ComboBox).SelectedIndex <> 0 Then
                        If DirectCast(Me.FieldsPanel.Controls.Item("txtNumero" & (i + 1)), TextBox).Text.Length = 0 Then
                            MsgBox(FormManager.Languages.MensajePantallaReferencia(Me.Nombre, "Elemento", 2, String.Empty), MsgBoxStyle.Information, "Clave")
                            FormManager.Functions.DarFoco(Me.FieldsPanel.Controls.Item("txtNumero" & (i + 1)), True)
                            Return False
                        End If
                    End If
                Next
        End Select

        Return True
    End Function

    'Comprueba que el contenido recibido es correcto para guardarse
    Private Function Comprobar(ByVal IndiceContenido As Long) As Boolean
        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1 'Datos
                ' The table is loaded under the name "Datos", which is the name later passed to
                ' Guardar to write it.
                Using dtContenido As DataTable = FormManager.Connection.Consultar("SELECT * FROM dcContacto WHERE Indice = " & Indice, "Datos", True, True)
                    Dim drContenido As DataRow

                    'Rellena el contenido
                    If Nuevo Then
                        ' A new row takes the company and the object type given to Cargar. An
                        ' existing record is always read from row 0.
                        drContenido = dtContenido.NewRow
                        drContenido("Empresa") = Empresa
                        drContenido("TipoObjeto") = mTipoCliente
                        dtContenido.Rows.Add(drContenido)
                    Else
                        drContenido = dtContenido.Rows(0)
                    End If

                    drContenido("Publicado") = 1

                    'GUARDAR CAMPOS VENTANA
                    FormManager.Connection.GuardarCamposVentana(Me, Campos, dtContenido, "Contacto", False)
                    FormManager.Connection.Guardar("Datos", True)

                    ' Indice is read back only after Guardar, because the attachment rows and the
                    ' tdValorCampo query below are keyed on it.
                    Me.Indice = CLng(drContenido("Indice"))
                    ActualizarListaDatos(Indice, Me.TitleBox.Text, "", "", "", "", "")

                    drContenido = Nothing
                End Using

                Using dtArchivos As DataTable = FormManager.Connection.Consultar("SELECT * FROM dcObjetoArchivo WHERE Empresa = " & Indice & " AND TipoObjeto = " & 23 & " AND Seccion = " & 8 & " AND TipoPropietario = " & 13, "Archivos", True, True)
                    Dim mFila() As DataRow
                    Dim mDato As DataRow
                    For Each lItem As ListViewItem In Me.ItemsListView.Items
                        ' The item Tag holds the file's IndiceTipoObjeto. When no existing row
                        ' matches, a new row is created; otherwise the existing row is updated.
                        mFila = dtArchivos.Select("IndiceTipoObjeto = " & CStr(lItem.Tag))

                        'Inserta codigo para guardar datos.
                        If mFila.Length = 0 Then
                            mDato = dtArchivos.NewRow
                            mDato("Empresa") = Indice
                            mDato("IndiceTipoObjeto") = lItem.Tag
                            mDato("TipoObjeto") = 23
                            mDato("TipoPropietario") = 13
                            mDato("Seccion") = 8
                            mDato("Dia") = 0
                            mDato("Hora") = 0

                            'Añade el item a la lista
                            dtArchivos.Rows.Add(mDato)
                        Else
                            mDato = mFila(0)
                        End If

                        ' Orden is the 1-based list position, e.g. the third item gets 3. It is
                        ' rewritten on every save.
                        mDato("Orden") = lItem.Index + 1
                        mDato("Publicado") = 1
                        mDato = Nothing
                    Next lItem

                    FormManager.Connection.Guardar("Archivos", True)
                    ' Additions and updates are written by Guardar before ProcesarEliminados runs
                    ' against the same table.
                    FormManager.Connection.ProcesarEliminados(Me.ItemsListView, dtArchivos, "Indice", "IndiceTipoObjeto")
                End Using

                'Se recorren las referencias del comboBox
                Using dtValores As DataTable = FormManager.Connection.Consultar("SELECT * FROM tdValorCampo WHERE Existe = " & Indice, "Datos", True, True)
                    FormManager.Functions.IniciarProgreso(1, True, dtValores.Rows.Count, Me)
                    FormManager.Functions.MostrarMensajeAvance("Guardando datos")
                    For Each mFila As DataRow In dtValores.Rows
                        FormManager.Functions.Avanzar()
                        'Se recorren las referencias de la pantalla
                        For i As Integer = 1 To 6
                            Dim pCombo As ComboBox = DirectCast(Me.FieldsPanel.Controls.Item("cboNumero" & i), ComboBox)
                            ' PantallaCampo1 to 6 take the code of the entry selected in
                            ' cboNumero1 to 6, e.g. 11 when the third entry is chosen.
                            mFila.Item("PantallaCampo" & i) = DirectCast(pCombo.SelectedItem, DrataLor.Estructuras.celValores).Indice
                            pCombo = Nothing
                        Next i
                        ' Each row is saved with False inside the loop, and a final save with True
                        ' follows once the progress display ends.
                        FormManager.Connection.Guardar("Datos", False)
                    Next
                    FormManager.Functions.TerminarProgreso()
                    FormManager.Connection.Guardar("Datos", True)
                End Using
        End Select

        Return True
    End Function

    'Activa el contenido para poder ser editado
    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(Me.TitleBox, False)
                Me.TitleBox.SelectAll()
        End Select

        'Activar el Guardar
        MostrarGuardar(True)
    End Sub

    'Descarta los cambios volviendo a cargar la ficha y oculta el botón de guardar
    Protected Overrides Sub Cancelar()
        If GetRecordList().IsFlaggedById(1) Then
            ' Carga is reset so CargarFicha queries the record again instead of exiting early.
            GetRecordList().SetLockedById(1, False)
            CargarFicha(1)
        End If

        MostrarGuardar(False)
    End Sub

#End Region


    'Marca la ficha Datos como modificada cuando cambia alguna de las listas
    Private Sub HayCambios(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrimaryCombo.SelectedIndexChanged, DocTypeCombo.SelectedIndexChanged, StateCombo.SelectedIndexChanged, CurrencyCombo.SelectedIndexChanged, CityCombo.SelectedIndexChanged, PaymentCombo.SelectedIndexChanged
        ' This also fires for the programmatic SelectedIndex = 0 assignments made while loading.
        GetRecordList().SetFlaggedById(1, True)
    End Sub

#Region "YA MODIFICADO"

    Private Sub AgregarArchivo_Click(ByVal o As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        AgregarArchivos(1)
    End Sub

    Private Sub EliminarArchivo_Click(ByVal o As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click
        QuitarArchivos(1)
    End Sub

    'Agrega ficheros a la lista de ficheros adjuntos
    Private Sub AgregarArchivos(ByVal mTipo As Integer)
        Select Case mTipo
            Case 1
                Dim bHabilitado As Boolean = False
                ' mTipo is passed on as the selection type, which AgregaArchivos uses to choose
                ' the list.
                FormManager.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.Archivos, Empresa, Indice, 0, AddressOf AgregaArchivos, False, mTipo, String.Empty, Nothing, 0, bHabilitado, String.Empty, String.Empty, Me, Nothing, False)
        End Select
    End Sub


    'Quita el elemento seleccionado de la lista de archivos adjuntos
    Private Sub QuitarArchivos(ByVal mTipo As Integer)
        Select Case mTipo
            Case 1
                FormManager.Functions.QuitarElemento(Me.ItemsListView, FormManager.Languages.MensajePantallaReferencia(Nombre, "Elemento", 1, String.Empty))
        End Select
        ' Content 1 is marked modified even when nothing is removed.
        GetRecordList().SetFlaggedById(1, True)
    End Sub

#End Region

    '-------------------------------


    'Añade a la lista los archivos seleccionados
    Private Sub AgregaArchivos(ByVal pIndice As Long, ByVal mTipoSeleccion As Integer, ByVal mSeleccionados As Collection, ByRef mErrores As Boolean)


        Dim mLista As ListView = Nothing

        Select Case mTipoSeleccion
            Case 1
                mLista = Me.ItemsListView
        End Select

        For Each o As DrataLor.Estructuras.celValores In mSeleccionados
            'Si el detalle no está en la lista se añade
            If mLista.Items.ContainsKey("IndiceA" & o.Indice) = False Then
                Dim lItem As ListViewItem
                lItem = New ListViewItem
                With lItem
                    .Text = o.ColN(1)
                    .Tag = o.Indice
                    .Name = "IndiceA" & o.Indice
                End With

                'Añade el item a la lista
                mLista.Items.Add(lItem)
                lItem = Nothing

                GetRecordList().SetFlaggedById(1, True)
            End If
        Next

        FormManager.Functions.DarFoco(mLista, False)
    End Sub

    'Marca la ficha Datos como modificada cuando cambia alguna de las casillas
    Private Sub PermisosCambiados(ByVal o As Object, ByVal e As System.EventArgs) Handles PermitMailCheck.CheckedChanged, PermitCallCheck.CheckedChanged, PermitSmsCheck.CheckedChanged, PermitVisitCheck.CheckedChanged, PermitPostCheck.CheckedChanged, PermitFaxCheck.CheckedChanged
        GetRecordList().SetFlaggedById(1, True)
    End Sub

End Class
