' A Windows form for editing a single payment-method folio record, which is a fiscal code chosen
' from a catalog control and is scoped by company and owner object type. Cargar prepares section 0
' once, and FichaClick prepares and loads a section the first time it is shown. The record list's
' per-section state drives the flow. The flagged state marks unsaved edits, set by
' CatalogoFiscal_Modificado and checked by ValidarContenido and GuardarContenido. The locked state
' marks a section as already loaded, so clearing it forces CargarContenido to reload after a save
' or cancel.
Imports DrataLor.Estructuras
Public Class frmFolioMetodoPago
    Inherits frmDatos
    ''' <summary>
    ''' Owner object type, which scopes the duplicate check and is written to new rows.
    ''' </summary>
    Private mTipoObjetoPropietario As dcTipoObjeto

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mTipoDocumento As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, mTipoDocumento, Opcion2, mTipoObjetoPropietario)

        ' The owner type is taken from the document-type argument by casting it, not from the
        ' parameter of the same name.
        Me.mTipoObjetoPropietario = CType(mTipoDocumento, dcTipoObjeto)

        IniciarContenido(0)

        TerminarCarga()

        GetRecordList.Visible = False

        Me.Text = Languages.MensajePantallaReferencia(Nombre, "Folio metodo pago", 1, String.Empty)

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)

        ' Cargando stays True while the section is prepared and loaded, and it is cleared before
        ' the base handler runs.
        Cargando = True

        Call IniciarContenido(IndiceContenido)
        Call CargarContenido(IndiceContenido)

        Select Case IndiceContenido

            Case 1

                Call Functions.DarFoco(Me.CatalogoFiscal, False)

        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)

    End Sub


    ''' <summary>
    ''' Section 0 sets up the toolbar, the catalog and the save button, and it returns early. Any
    ''' other section is only enabled, and only if it is not enabled yet.
    ''' </summary>
    Private Sub IniciarContenido(ByVal IndiceContenido As Long)

        Select Case IndiceContenido

            Case Is = 0

                Call BotonGeneral(tlsBotones)

                ' The menu entry is added only when the record list is empty, so reopening the
                ' form does not add it twice.
                If GetRecordList.GetItemCount() = 0 Then

                    Call AgregarMenuConfig(daContenidos.Serie.Folio_metodo_pago, 1, 1)

                End If

                Call CatalogoFiscal.Iniciar(Connection, TABLA_METODO_PAGO)

                Call MostrarGuardar(False)

                Exit Sub

        End Select

        If GetRecordList.IsEnabledById(IndiceContenido) Then Exit Sub

        Call GetRecordList.SetEnabledById(IndiceContenido, True)
    End Sub

    Public Overrides Sub GeneralHabilitado(ByVal Valor As Boolean) Handles CatalogoFiscal.GeneralHabilitado
        MyBase.GeneralHabilitado(Valor)

    End Sub

    ''' <summary>
    ''' A locked section counts as already loaded and is skipped. Callers unlock section 1 first
    ''' when they want a reload.
    ''' </summary>
    Private Sub CargarContenido(ByVal IndiceContenido As Long)

        If GetRecordList.IsLockedById(IndiceContenido) Then Exit Sub

        ' A new record gets a cleared code and an unflagged, locked section 1, and the save button
        ' is shown ready for input.
        If Nuevo Then

            Me.CatalogoFiscal.CodigoFiscal = String.Empty

            Call IniciarContenido(1)
            Call GetRecordList.SetFlaggedById(1, False)
            Call GetRecordList.SetLockedById(1, True)

            Call MostrarGuardar(True)

            Exit Sub

        End If

        Select Case IndiceContenido

            Case Is = 1

                Using mdtDatos As DataTable = Connection.Consultar(SQL_SELECT_METODOS_PAGO & Me.Indice, True)

                    Connection.CargarCamposVentana(Me, Campos, mdtDatos, TABLA_METODO_PAGO, False)

                    ' The code reads row 0, so it expects the query for the current Indice to
                    ' return at least one row.
                    With mdtDatos.Rows(0)

                        Me.CatalogoFiscal.CodigoFiscal = .Item("codigo_fiscal")

                    End With

                End Using


        End Select

        Call GetRecordList.SetFlaggedById(IndiceContenido, False)
        Call GetRecordList.SetLockedById(IndiceContenido, True)


    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record that was never edited is not saved and returns False.
        If Me.Nuevo And Not GetRecordList.IsFlaggedById(1) Then
            Return False
        End If

        If Not ValidarContenido(1) Then Return False
        If Not GuardarContenido(1) Then Return False

        If Me.Nuevo Then

            ' After a new record is saved, the window is reset to a blank record. Unlocking
            ' section 1 lets CargarContenido run again instead of returning early.
            Me.Indice = 0
            Call Functions.LimpiarVentana(Me)
            Call GetRecordList.SelectByNumber(1)
            Call GetRecordList.SetLockedById(1, False)
            Call CargarContenido(1)
        Else
            Call MostrarGuardar(False)
            Call GetRecordList.SetFlaggedById(1, False)
        End If
        Return MyBase.Guardar()

    End Function

    Private Function ValidarContenido(ByVal IndiceContenido As Long) As Boolean

        ' Unflagged sections have nothing to check and pass.
        If Not GetRecordList.IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido

            Case Is = 1

                If Me.CatalogoFiscal.CodigoFiscal = String.Empty Then

                    Call Functions.DarFoco(Me.CatalogoFiscal, False)

                    Return False
                End If


                Dim mValidacion As ValidacionCampo = Connection.ValidarCamposVentana(Me, Campos, TABLA_METODO_PAGO, False)

                If Not mValidacion.Valido Then

                    ' The list jumps to the section that holds the failing field before the
                    ' message is shown.
                    Call GetRecordList.SelectByNumber(mValidacion.IndiceContenido)
                    MsgBox(Variables.MostrarSistema("Validacion", mValidacion.MensajeError), MsgBoxStyle.Information, ClaveCFG.msgCFG)
                    Call Functions.DarFoco(mValidacion.Objeto, True)

                    Return False

                End If

                ' Apostrophes are doubled so a code such as A'B becomes 'A''B' inside the SQL
                ' literal. The filter ends in "indice <> " followed by the current Indice, so the
                ' record being edited does not count as its own duplicate.
                If Connection.Duplicado("codigo_fiscal = '" & Replace(Me.CatalogoFiscal.CodigoFiscal, "'", "''") & "' and empresa = " & Empresa & " and tipo_objeto_propietario = " & CStr(mTipoObjetoPropietario) & " and indice <> ", Indice) Then

                    MsgBox(Languages.MensajePantallaReferencia(Nombre, "", 2, String.Empty), MsgBoxStyle.Information, ClaveCFG.msgCFG)

                    Call Functions.DarFoco(Me.CatalogoFiscal, True)

                    Return False
                End If

        End Select

        Return True

    End Function


    Private Function GuardarContenido(ByVal IndiceContenido As Long) As Boolean
        ' Unflagged sections are not written, and the method reports success.
        If Not GetRecordList.IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido

            Case Is = 1

                Using mdtDatos As DataTable = Connection.Consultar(SQL_SELECT_METODOS_PAGO & Me.Indice, "", True, True)

                    Dim mdrDatos As DataRow

                    If Nuevo Then

                        mdrDatos = mdtDatos.NewRow

                        mdtDatos.Rows.Add(mdrDatos)

                        Call Connection.ValoresPredeterminados(mdtDatos, mdrDatos)

                        mdrDatos.Item("empresa") = Me.Empresa
                        mdrDatos.Item("tipo_objeto_propietario") = Me.mTipoObjetoPropietario
                        ' These are placeholder values. The fiscal code is overwritten just below
                        ' with the catalog's value.
                        mdrDatos.Item("codigo_fiscal") = 1
                        mdrDatos.Item("indice") = 1

                    Else

                        mdrDatos = mdtDatos.Rows(0)

                    End If

                    mdrDatos.Item("codigo_fiscal") = Me.CatalogoFiscal.CodigoFiscal
                    mdrDatos.Item("nombre") = Me.CatalogoFiscal.NombreConcepto
                    mdrDatos.Item("validado") = 1

                    Call Connection.GuardarCamposVentana(Me, Campos, mdtDatos, TABLA_METODO_PAGO, False)
                    Connection.Guardar("", True)

                    ' Indice is read back from the row after Connection.Guardar, so for a new
                    ' record it takes whatever value the save left there.
                    Indice = mdrDatos.Item("indice")

                    ' The list entry is refreshed with the saved code and its catalog name.
                    ActualizarListaDatos(Indice, Me.CatalogoFiscal.CodigoFiscal, Me.CatalogoFiscal.NombreConcepto, "", "", "", "")

                    mdrDatos = Nothing

                End Using

        End Select

        Return True
    End Function

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)

        Select Case IndiceContenido

            Case Is = 1
                ' Focus goes to the catalog so the user can start editing the code.
                Call Functions.DarFoco(Me.CatalogoFiscal, False)
        End Select

        Call MostrarGuardar(True)

    End Sub

    Protected Overrides Sub Cancelar()

        ' Edits are thrown away only if section 1 was flagged. It is unlocked so CargarContenido
        ' reloads the stored values.
        If GetRecordList.IsFlaggedById(1) Then

            Call GetRecordList.SetLockedById(1, False)
            Call CargarContenido(1)

        End If

        Call MostrarGuardar(False)

    End Sub
    ''' <summary>
    ''' This key is passed to Languages.MensajePantallaReferencia for the window title and the
    ''' duplicate message.
    ''' </summary>
    Public Overrides ReadOnly Property Nombre() As String
        Get
            Return "FolioMetodoPago"
        End Get
    End Property
    Private Sub CatalogoFiscal_Modificado(ByVal Valor As Object, ByVal e As Boolean) Handles CatalogoFiscal.Modificado
        ' Any change in the catalog flags section 1, so validation and saving will process it. The
        ' Tab key press then moves focus to the next control.
        Call GetRecordList.SetFlaggedById(1, True)
        SendKeys.Send("{" & vbTab & "}")

    End Sub

    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        ' The catalog control's save state is kept in step with the form's before the base class
        ' updates its own.
        Call Me.CatalogoFiscal.MostrarGuardar(Valor)
        MyBase.MostrarGuardar(Valor)
    End Sub

End Class
