''' <summary>
''' Edits one record of vwCDEC_ProductoCompetencia on top of the frmDatos base form, with content
''' section 1 of GetRecordList as its only data section. Cargar prepares section 0 and hides the
''' record list. A section click runs CargarContenido to enable the section and then
''' ModificarContenido to fill and lock it. The flag on section 1 gates work: Guardar validates and
''' writes only when it is set, and Cancelar rebuilds the section only when it is set. After a new
''' record is saved, the window is cleared and section 1 is prepared again for another entry.
''' </summary>
Public Class frmProductoCompetencia
    Inherits ClaveCFG.frmDatos

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)
        CargarContenido(0)
        TerminarCarga()
        TituloVentana(txtDescripcion)
        Me.GetRecordList.Hide()
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        Cargando = True

        CargarContenido(IndiceContenido)
        ModificarContenido(IndiceContenido)

        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(Me.txtDescripcion, False)
        End Select

        ' Cargando stays True for the whole reload and is reset before the base FichaClick runs.
        stsSegundario.SendToBack()
        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

#Region "Métodos de Manejo del Formulario"

#Region "Metodos para el manejo de Objetos de la Venta"


    Private Sub CargarContenido(ByVal Contenido As Long)
        Select Case Contenido
            Case 0
                BotonGeneral(stsSegundario)
                ' The "Objetos" entry with id 1 is added only while the list is empty, so loading
                ' section 0 again does not duplicate it.
                If GetRecordList.GetItemCount = 0 Then
                    AgregarMenuConfig("Objetos", 1, 1)
                End If
                MostrarGuardar(False)

            Case Else
                ' An already enabled section returns early, so each section is enabled once.
                If GetRecordList.IsEnabledById(Contenido) = True Then
                    Exit Sub
                End If
                GetRecordList.SetEnabledById(Contenido, True)
        End Select
    End Sub

    Private Sub ModificarContenido(ByVal Contenido As Long)
        ' A locked section has already been loaded, so returning here keeps edits from being
        ' overwritten by a fresh query on every click.
        If GetRecordList.IsLockedById(Contenido) = True Then
            Exit Sub
        End If

        ' An existing record fills section 1 from the view row whose Indice matches, for example
        ' Indice 42 gives "vwCDEC_ProductoCompetencia WHERE Indice = 42". A new record skips the
        ' query and shows Save instead. Either way the section ends unflagged and locked.
        If Nuevo <> True Then
            Select Case Contenido
                Case 1
                    Using dtCatalogo As DataTable = FormManager.Connection.Consultar("vwCDEC_ProductoCompetencia" & " WHERE Indice = " & Indice, True)
                        FormManager.Connection.CargarCamposVentana(Me, Campos, dtCatalogo, "vwCDEC_ProductoCompetencia", False)
                    End Using
            End Select
            GetRecordList.SetFlaggedById(Contenido, False)
            GetRecordList.SetLockedById(Contenido, True)
        Else
            CargarContenido(1)
            GetRecordList.SetFlaggedById(1, False)
            GetRecordList.SetLockedById(1, True)
            MostrarGuardar(True)
        End If
    End Sub

    Protected Overrides Function Guardar() As Boolean
        Dim ctlControl As Control

        ' A new record is refused unless GetRecordList.IsFlaggedById(1) is True, because GuardarValidacion
        ' and GuardarContenido return True without writing anything when it is False.
        If Nuevo = True And GetRecordList.IsFlaggedById(1) = False Then
            Return False
        End If

        If GuardarValidacion(1) = False Then Return False
        If GuardarContenido(1) = False Then Return False

        ' For a new record, Indice returns to 0 and the window is cleared. Section 1 is then
        ' unlocked and unflagged so that ModificarContenido prepares it for the next entry. An
        ' existing record only hides Save and clears the flag.
        If Nuevo = True Then
            Indice = 0
            ctlControl = Me
            FormManager.Functions.LimpiarVentana(ctlControl)
            GetRecordList.SelectByNumber(1)
            GetRecordList.SetLockedById(1, False)
            GetRecordList.SetFlaggedById(1, False)
            ModificarContenido(1)
        Else
            MostrarGuardar(False)
            GetRecordList.SetFlaggedById(1, False)
        End If

        Return MyBase.Guardar()
    End Function

    Private Function GuardarValidacion(ByVal Contenido As Long) As Boolean
        ' An unflagged section has nothing to validate and counts as valid.
        If GetRecordList.IsFlaggedById(Contenido) = False Then Return True

        Select Case Contenido
            Case 1
                Dim resValidacionCampo As DrataLor.Estructuras.ValidacionCampo = FormManager.Connection.ValidarCamposVentana(Me, Campos, "vwCDEC_ProductoCompetencia", False)
                If resValidacionCampo.Valido = False Then
                    ' On failure the list jumps to the section that holds the bad field, the
                    ' message is shown, and focus moves to that field.
                    GetRecordList.SelectByNumber(resValidacionCampo.IndiceContenido)
                    MsgBox(FormManager.Variables.MostrarSistema("Sistema", resValidacionCampo.MensajeError), MsgBoxStyle.Information, CurrentApp)
                    FormManager.Functions.DarFoco(resValidacionCampo.Objeto, True)
                    Return False
                End If
        End Select
        Return True
    End Function

    Private Function GuardarContenido(ByVal Contenido As Long) As Boolean
        If GetRecordList.IsFlaggedById(Contenido) = False Then Return True

        Select Case Contenido
            Case 1
                Using dtCatalogo As DataTable = FormManager.Connection.Consultar("vwCDEC_ProductoCompetencia" & " WHERE Indice = " & Indice, "*", True, True)
                    Dim drElemento As DataRow

                    ' A new row is added, filled with defaults, then given the current Empresa and
                    ' PrGe_Tipo 2. An existing record edits the first row returned for Indice.
                    If Nuevo = True Then
                        drElemento = dtCatalogo.NewRow()

                        dtCatalogo.Rows.Add(drElemento)

                        FormManager.Connection.ValoresPredeterminados(dtCatalogo, drElemento)
                        drElemento("Emp_Nume") = Empresa
                        drElemento("PrGe_Tipo") = 2
                    Else
                        drElemento = dtCatalogo.Rows(0)
                    End If

                    ' CTro_Codi is set to 1 on both new and existing rows before the window fields
                    ' are copied in.
                    drElemento("CTro_Codi") = 1
                    FormManager.Connection.GuardarCamposVentana(Me, Campos, dtCatalogo, "vwCDEC_ProductoCompetencia", False)
                    FormManager.Connection.Guardar("*", True)

                    ' Indice is read back from Prod_Codi after the save, and the record list entry
                    ' shows it with the text of txtDescripcion.
                    Indice = drElemento("Prod_Codi")
                    ActualizarListaDatos(Indice, txtDescripcion.Text, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)

                    drElemento = Nothing
                End Using
        End Select
        Return True
    End Function
#End Region

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)
        Select Case IndiceContenido
            Case 1
                FormManager.Functions.DarFoco(txtDescripcion, False)
                txtDescripcion.SelectAll()
        End Select
        MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()
        ' Only a flagged section is rebuilt. Unlocking it lets ModificarContenido run again, which
        ' reloads the view fields for an existing record.
        If Me.GetRecordList.IsFlaggedById(1) = True Then
            Me.GetRecordList.SetLockedById(1, False)
            ModificarContenido(1)
        End If
        MostrarGuardar(False)
    End Sub

#End Region


End Class
