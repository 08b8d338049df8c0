' Edits one storage location of a warehouse through a single content tab (index 1) that is loaded
' from and saved to EditarAlmacenUbicacion. Cargar records the owning warehouse and prepares the
' tab. FichaClick and ContenidoClick load the fields once per tab, and the record list's locked
' flag marks the tab as already loaded. Edits set the tab's flagged state, and Guardar only
' validates and writes a flagged tab. The warehouse code, the company and Indice (the location
' code) are shared by the load, validation and save steps.
Imports DrataLor.Estructuras
Public Class frmAlmacenUbicacion

    ' --------------------------------------------------------------------------------
    '   Variables a nivel de módulo
    ' --------------------------------------------------------------------------------

    Private mAlmacen As Long


    ' --------------------------------------------------------------------------------
    '   Sobrecarga de procedimientos de Datos
    ' --------------------------------------------------------------------------------

    Public Overloads Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceAlmacen As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, mIndiceAlmacen, Opcion2, mTipoObjetoPropietario)

        ' Kept for the life of the form; new rows and the duplicate check both use it to stay
        ' within this warehouse.
        mAlmacen = mIndiceAlmacen

        ' Zero selects the first-load setup branch rather than enabling a tab.
        ViaCliente(0)

        ' Terminar proceso de carga de la Ventana
        TerminarCarga()

        txt_DescripcionAlmacen.CharacterCasing = Windows.Forms.CharacterCasing.Upper
        TituloVentana(txt_DescripcionAlmacen)

        ' The single tab is driven from code, so the record list is hidden from the user.
        GetRecordList.Visible = False
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while the tab is enabled and filled, and returns to False before the
        ' base handler runs.
        Cargando = True
        ViaCliente(IndiceContenido)
        ContenidoClick(IndiceContenido)

        ' Enfocar el Primer botón
        Select Case IndiceContenido
            Case 1
                Functions.DarFoco(DirectCast(txt_DescripcionAlmacen, Windows.Forms.Control), False)
        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)

    End Sub            ' Fin - FichaClick

    Private Sub ViaCliente(ByVal IndiceContenido As Long)
        If IndiceContenido = 0 Then

            ' --------------------------------------------------------------------------------------
            ' La Ventana ha sido cargada por primera vez, iniciar la ventana poniendo Bloqueado el primer contenido
            ' y desbloqueando los demás, poner Consulta el Primer Contenido y desactivar los demás
            ' --------------------------------------------------------------------------------------

            BotonGeneral(ToolStrip_General)

            ' Consulta. 
            If GetRecordList.GetItemCount() = 0 Then AgregarMenuConfig(Idioma.BOTON_CONSULTA, 1, 1)

            MostrarGuardar(False)

            Text = Languages.MensajePantallaReferencia(Nombre, String.Empty, 1, String.Empty) & " de Referencia"

        Else
            ' Inicio algunas propiedades
            If GetRecordList.IsEnabledById(IndiceContenido) Then Exit Sub

            GetRecordList.SetEnabledById(IndiceContenido, True)

        End If

    End Sub

    Private Sub ContenidoClick(ByVal IndiceContenido As Long)
        ' A locked tab has already been loaded; returning here keeps a later click from
        ' overwriting unsaved edits with stored values.
        If GetRecordList.IsLockedById(IndiceContenido) Then Exit Sub

        If Nuevo Then
            ' In new mode nothing is read from the database: the tab is enabled and marked clean,
            ' and then locked as loaded with Save shown.
            ViaCliente(1)

            GetRecordList.SetFlaggedById(1, False)

            GetRecordList.SetLockedById(1, True)
            MostrarGuardar(True)
        Else
            ' Cargar Datos Negocio Contenido IndiceContenido=1
            Select Case IndiceContenido
                Case 1
                    ' Indice is the location code; the matching row's columns are copied into the
                    ' fields bound to this screen's name.
                    Using rsDatos2 = Connection.Consultar("Select * from EditarAlmacenUbicacion Where CodigoUbicacion=" & Indice, True)
                        Connection.CargarCamposVentana(Me, Campos, rsDatos2, "EDITAR_ALMACEN_UBICACION", False)
                    End Using
            End Select

            GetRecordList.SetFlaggedById(IndiceContenido, False)

            GetRecordList.SetLockedById(IndiceContenido, True)

        End If

    End Sub

    ' --------------------------------------------------------------------------------
    '   Gestiones de Guardar Modificaciones en la Base de datos
    ' --------------------------------------------------------------------------------

    Protected Overrides Function Guardar() As Boolean
        ' A new record with no edits has nothing to insert, so it reports failure instead of
        ' saving an empty row.
        If Nuevo And Not GetRecordList.IsFlaggedById(1) Then Return False

        If Not ValidarContenido(1) Then Return False

        If Not GuardarContenido(1) Then Return False

        If Nuevo Then
            ' After an insert, the form is cleared and the tab is unlocked and reloaded, so it is
            ' ready for the next new entry.
            Indice = 0

            Functions.LimpiarVentana(Me)

            GetRecordList.SelectByNumber(1)

            GetRecordList.SetLockedById(1, False)
            GetRecordList.SetFlaggedById(1, False)

            ContenidoClick(1)
        Else
            MostrarGuardar(False)
            GetRecordList.SetFlaggedById(1, False)
        End If

        Return MyBase.Guardar()

    End Function         ' Fin - Guardar

    Private Function ValidarContenido(ByVal IndiceContenido As Long) As Boolean
        Dim Mensaje() As String

        ' An unedited tab passes without any checks.
        If Not GetRecordList.IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                Dim rValidar As ValidacionCampo = Connection.ValidarCamposVentana(Me, Campos, "EDITAR_ALMACEN_UBICACION", False)

                If Not rValidar.Valido Then
                    ' Selects the tab that holds the failing field before the message, so the
                    ' focus call can reach that control.
                    GetRecordList.SelectByNumber(rValidar.IndiceContenido)

                    MsgBox(Variables.MostrarSistema("1026", rValidar.MensajeError), MsgBoxStyle.Information, MsgTitulo)
                    Functions.DarFoco(rValidar.Objeto, True)
                    Return False
                End If

                ' Validar Foco Duplicado
                txt_DescripcionAlmacen.Text = txt_DescripcionAlmacen.Text.ToUpper
                ' Same warehouse, same company and same uppercased description, excluding the
                ' current code. For warehouse 3, company 1 and O'NEIL this gives
                ' "...CodigoAlmacen=3 and Descripcion='O''NEIL' and Empresa=1 and
                ' CodigoUbicacion<>", and Indice is passed alongside it.
                Mensaje = New String() { _
                            "Select codigoubicacion From Almacenubicacion Where CodigoAlmacen=", _
                            CStr(mAlmacen), _
                            " and Descripcion='", _
                            Me.txt_DescripcionAlmacen.Text.ToUpper.Replace("'", "''"), _
                            "' and Empresa=", _
                            CStr(Empresa), _
                            " and CodigoUbicacion<>"}

                If Connection.Duplicado(String.Concat(Mensaje), Indice) Then
                    MsgBox(Languages.MensajePantallaReferencia(Nombre, "EDITAR_ALMACEN_UBICACION", 2, String.Empty), _
                            MsgBoxStyle.Information, MsgTitulo)

                    Functions.DarFoco(DirectCast(txt_DescripcionAlmacen, Windows.Forms.Control), True)
                    Return False
                End If

        End Select

        Return True
    End Function         ' Fin - ValidarContenido

    Private Function GuardarContenido(ByVal IndiceContenido As Long) As Boolean
        Dim rDatos2 As DataRow

        ' Only a flagged tab is written, matching the check in ValidarContenido.
        If Not GetRecordList.IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido
            Case 1
                Using rsDatos2 = Connection.Consultar("Select * from EditarAlmacenUbicacion Where CodigoUbicacion=" & Indice, "EDITAR_ALMACEN_UBICACION", True, True)
                    If Nuevo Then
                        rDatos2 = rsDatos2.NewRow
                        rsDatos2.Rows.Add(rDatos2)

                        ' Defaults are applied first, so the warehouse and company assigned next
                        ' override any default for those columns.
                        Connection.ValoresPredeterminados(rsDatos2, rDatos2)

                        rDatos2("CodigoAlmacen") = mAlmacen
                        rDatos2("Empresa") = Empresa
                    Else
                        ' When editing, the query by Indice is expected to return the row being
                        ' edited as its first row.
                        rDatos2 = rsDatos2.Rows(0)
                    End If

                    rDatos2("Control") = 1

                    Connection.GuardarCamposVentana(Me, Campos, rsDatos2, "EDITAR_ALMACEN_UBICACION", False)
                    Connection.Guardar("EDITAR_ALMACEN_UBICACION", True)
                    ' Read back after the save, so after an insert Indice holds the code the
                    ' stored row ended up with.
                    Indice = CLng(rDatos2("CodigoUbicacion"))

                    ' Shows the saved description under its code in the form's data list.
                    ActualizarListaDatos(Indice, txt_DescripcionAlmacen.Text, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)

                    rDatos2 = Nothing
                End Using
        End Select
        Return True
    End Function         ' Fin - GuardarContenido

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                Functions.DarFoco(DirectCast(txt_DescripcionAlmacen, Windows.Forms.Control), False)
                txt_DescripcionAlmacen.SelectAll()
        End Select

        MostrarGuardar(True)

    End Sub         ' Fin - Modificar

    Protected Overrides Sub Cancelar()
        ' Cancelar Igual que clic en la Ficha del contenido
        If GetRecordList.IsFlaggedById(1) Then GetRecordList.SetLockedById(1, False) : ContenidoClick(1)

        MostrarGuardar(False)
    End Sub         ' Fin - Cancelar

    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' The same key is used as the field table name in every Connection call and in the
            ' screen messages.
            Return "EDITAR_ALMACEN_UBICACION"
        End Get
    End Property

    Private Sub DescripcionAlmacen_Cambio(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Marks tab 1 as edited, which ValidarContenido and GuardarContenido require before they
        ' act.
        GetRecordList.SetFlaggedById(1, True)
    End Sub
End Class
