''' <summary>
''' A single form edits one record of the table in Archivo, and TipoObjetoPropietario decides
''' whether it is treated as a state, city or zone. Cargar keeps the parent state and city indices
''' and builds the selector content 0. FichaClick then loads content 1 from the table, or prepares
''' it blank when Nuevo is set. Guardar runs validation, then the write, then post-save cleanup, and
''' stops at the first failure. Across these methods the record-list entry for content 1 is shared
''' state: its locked mark means the data is already loaded, and its flagged mark gates validating
''' and writing.
''' </summary>
Public Class frmZonas
    Inherits ClaveCFG.frmDatos

    ''' <summary>
    ''' Parent state link. It is written into IndiceEstado of a new row only when the owner type is
    ''' CIUDAD, and it is replaced by the stored value when an existing row loads.
    ''' </summary>
    Private IndiceEstadoActual As Long
    ''' <summary>
    ''' Parent city link. It is written into IndiceCiudad of a new row only when the owner type is
    ''' ZONA.
    ''' </summary>
    Private IndiceCiudadActual As Long

    Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceEstado As Long, ByVal mIndiceCiudad As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)

        ' Runs before content 0 is built, which reads TipoObjetoPropietario and Campos.
        Call MyBase.Cargar(mIndice, mEmpresa, mIndiceEstado, mIndiceCiudad, mTipoObjetoPropietario)

        IndiceEstadoActual = mIndiceEstado
        IndiceCiudadActual = mIndiceCiudad

        Call CargarContenido(0)

        Call TerminarCarga()

        TituloVentana(Me.txtCodigo)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Stays True while the content is built and loaded, and is cleared before the base
        ' FichaClick runs.
        Cargando = True

        Call CargarContenido(IndiceContenido)
        Call ActualizarDatosContenido(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                Functions.DarFoco(txtCodigo, False)
        End Select

        ToolStrip1.SendToBack()
        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    Private Sub CargarContenido(ByVal IndiceFicha As Long)

        ' Content 0 builds the toolbar and adds the single "General" entry only while the list is
        ' empty, so repeat calls do not duplicate it. Nombre is required and visible only for ZONA
        ' owners; for any other type it is hidden and its Requerido flag is set to 0.
        If IndiceFicha = 0 Then

            Call BotonGeneral(ToolStrip1)
            If GetRecordList().GetItemCount() = 0 Then
                Call AgregarMenuConfig("General", 1, 1)
            End If

            Call MostrarGuardar(False)
            If Not (TipoObjetoPropietario = DrataLor.Estructuras.dcTipoObjeto.ZONA) Then
                CType(Campos("Nombre"), DrataLor.Estructuras.celCampo).Mensaje.Requerido = 0
                lblNombre.Hide()
                txtNombre.Hide()
            Else
                CType(Campos("Nombre"), DrataLor.Estructuras.celCampo).Mensaje.Requerido = 1
            End If
            lblCodigo.Text += Variables.MostrarTipoObjeto(TipoObjetoPropietario)
            Me.Text = Variables.MostrarTipoObjeto(TipoObjetoPropietario) + " (Selección)"
            Exit Sub
        ElseIf Not GetRecordList().IsEnabledById(IndiceFicha) Then
            GetRecordList().SetEnabledById(IndiceFicha, True)
        End If

    End Sub

    Private Sub ActualizarDatosContenido(ByVal IndiceContenido As Long)
        Dim mDatos As DataTable

        ' A locked entry is already loaded, so returning here keeps unsaved edits from being
        ' overwritten by a reload.
        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub


        ' A new record has nothing to query, so content 1 is only enabled, unflagged and locked,
        ' and the save button is shown.
        If Nuevo Then

            Call CargarContenido(1)

            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)
            MostrarGuardar(True)
        Else

            Select Case IndiceContenido
                Case 1
                    ' Loads the row whose Indice matches, fills the window fields from it, and
                    ' refreshes the parent indices from the stored values.
                    mDatos = Connection.Consultar("SELECT * FROM " + Archivo + " Where Indice = " + CStr(Indice), True)

                    Try
                        Connection.CargarCamposVentana(Me, Campos, mDatos, Archivo, False)
                        With mDatos.Rows(0)
                            IndiceEstadoActual = .Item("IndiceEstado")
                            IndiceCiudadActual = .Item("IndiceCiudad")
                        End With
                    Finally
                        ' The Finally block disposes the table even when filling the fields
                        ' throws.
                        If Not (mDatos Is Nothing) Then
                            mDatos.Dispose()
                        End If
                    End Try

            End Select

            ' Locking after the load means later tab clicks skip ActualizarDatosContenido's
            ' reload.
            GetRecordList().SetFlaggedById(IndiceContenido, False)
            GetRecordList().SetLockedById(IndiceContenido, True)
        End If
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record whose content 1 was never flagged is not saved, and the method returns
        ' False.
        If Nuevo And (Not GetRecordList().IsFlaggedById(1)) Then
            GoTo NoGuardoTodo
        End If

        If Not GuardarContenido(1) Then
            GoTo NoGuardoTodo
        End If

        If Not Guardar(1) Then
            GoTo NoGuardoTodo
        End If


        ' After a new record is saved, Indice is reset to 0 and the window is cleared. Content 1
        ' is then unlocked so ActualizarDatosContenido runs again and, with Nuevo still set,
        ' re-locks it blank for the next entry. An existing record just hides save and clears the
        ' flag.
        If Nuevo Then
            Indice = 0
            Call Functions.LimpiarVentana(Me)
            GetRecordList().SelectByNumber(1)
            GetRecordList().SetLockedById(1, False)
            GetRecordList().SetFlaggedById(1, False)
            Call ActualizarDatosContenido(1)
        Else
            MostrarGuardar(False)
            GetRecordList().SetFlaggedById(1, False)
        End If

        ' Reached only when validation and the write both succeed; the final result comes from the
        ' base Guardar.
        Return MyBase.Guardar

NoGuardoTodo:
        Return False
    End Function

    Private Function GuardarContenido(ByVal IndiceContenido As Long) As Boolean

        ' Unflagged content counts as valid, since nothing in it needs checking.
        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                Dim vDV As DrataLor.Estructuras.ValidacionCampo

                ' On failure it selects the content holding the bad field, shows system message
                ' "167" with the error text, focuses that field and returns False.
                vDV = Connection.ValidarCamposVentana(Me, Campos, Archivo, False)
                If Not (vDV.Valido) Then

                    GetRecordList().SelectByNumber(vDV.IndiceContenido)

                    MsgBox(Variables.MostrarSistema("167", vDV.MensajeError), MsgBoxStyle.Information, Aplicacion)

                    Functions.DarFoco(vDV.Objeto, True)

                    Return False
                End If

        End Select

        Return True
    End Function

    ''' <summary>
    ''' Writes content 1 to the table only when its entry is flagged. Each owner type refreshes its
    ''' own data list afterwards.
    ''' </summary>
    Private Overloads Function Guardar(ByVal IndiceContenido As Long) As Boolean
        Dim mDatos As DataTable


        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1

                ' The second argument is the same clause that Connection.Guardar receives below.
                mDatos = Connection.Consultar("SELECT * FROM " + Archivo + " Where Indice = " + CStr(Indice), "On " + Archivo + ".Nombre <> " + Connection.CadenaSQL(Aplicacion), True, True)
                Try

                    Dim mDR As DataRow
                    ' A new row is added, takes the connection's default values, and then gets its
                    ' parent link. CIUDAD sets IndiceEstado, ZONA sets IndiceCiudad, and ESTADO
                    ' gets no parent. Every new row also records its TipoObjeto.
                    If Nuevo Then

                        mDR = mDatos.NewRow
                        mDatos.Rows.Add(mDR)


                        Connection.ValoresPredeterminados(mDatos, mDR)

                        Select Case TipoObjetoPropietario
                            Case DrataLor.Estructuras.dcTipoObjeto.CIUDAD
                                mDR.Item("IndiceEstado") = IndiceEstadoActual

                            Case DrataLor.Estructuras.dcTipoObjeto.ZONA
                                mDR.Item("IndiceCiudad") = IndiceCiudadActual
                        End Select

                        mDR.Item("TipoObjeto") = TipoObjetoPropietario

                    Else
                        mDR = mDatos.Rows(0)
                    End If
                    ' New and existing rows alike are saved with Estatus 1.
                    mDR.Item("Estatus") = 1


                    Connection.GuardarCamposVentana(Me, Campos, mDatos, Archivo, False)

                    Connection.Guardar("On " + Archivo + ".Nombre <> " + Connection.CadenaSQL(Aplicacion), True)


                    ' Indice is read from the row after Connection.Guardar, so a new record keeps
                    ' whatever key the row carries once saved.
                    Indice = mDR.Item("indice")
                    ' The refreshed list number follows the owner type: 1 for ESTADO, 2 for CIUDAD
                    ' and 3 for ZONA.
                    Select Case TipoObjetoPropietario
                        Case DrataLor.Estructuras.dcTipoObjeto.ESTADO
                            ActualizarListaDatos(1, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                        Case DrataLor.Estructuras.dcTipoObjeto.CIUDAD
                            ActualizarListaDatos(2, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                        Case DrataLor.Estructuras.dcTipoObjeto.ZONA
                            ActualizarListaDatos(3, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                    End Select

                Finally
                    If Not (mDatos Is Nothing) Then
                        mDatos.Dispose()
                    End If
                End Try
        End Select

        Return True
    End Function

    Overrides Sub Modificar(ByVal IndiceContenido As Long)


        Select Case IndiceContenido

            ' Content 1 puts focus on the code field and selects its text so typing replaces it;
            ' any other index only shows the save button.
            Case 1
                Functions.DarFoco(txtCodigo, False)
                txtCodigo.SelectAll()

        End Select


        MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()

        ' Only flagged content is unlocked and reloaded, which discards edits by re-reading the
        ' stored row. For a new record the reload just re-locks the blank content.
        If GetRecordList().IsFlaggedById(1) Then

            GetRecordList().SetLockedById(1, False)
            ActualizarDatosContenido(1)
        End If

        MostrarGuardar(False)
    End Sub
End Class
