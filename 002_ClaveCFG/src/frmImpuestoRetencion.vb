Public Class frmImpuestoRetencion

    Private ColeccionImpuestos As DrataLor.Estructuras.imImpuestos

    'Variables privadas
    Private ValorImpVen As Integer

    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        ' Opcion1 is narrowed with CByte before the enum conversion, so any value outside 0 to 255
        ' raises an OverflowException here.
        ColeccionImpuestos = CType(CByte(Opcion1), DrataLor.Estructuras.imImpuestos)

        ConfigurarToolBar(0)
        TerminarCarga()
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' While Cargando is True, chkActivo_CheckedChanged ignores changes, so filling the
        ' controls does not mark the tab as modified.
        Cargando = True

        ' Asignamos las opciones del current al Toolbar y Menú
        ConfigurarToolBar(IndiceContenido)

        ' Con esto se realiza un tratamiento particular para cada Ficha
        Cargar_Ficha(IndiceContenido)

        Select Case IndiceContenido

            Case 1
                ' Primer Componente del ocx al que se quiere dar el foco al entrar en la ventana
                AppGlobals.Functions.DarFoco(ocxCatalogoFiscal, False)
        End Select
        Cargando = False
        MyBase.FichaClick(mBoton, IndiceContenido)
    End Sub

    Private Sub ConfigurarToolBar(ByVal IndiceContenido As Long)

        If IndiceContenido = 0 Then
            'Hay que definir los botones que van a aparecer para cada ficha del Current

            BotonGeneral(tsBarra)

            ' The "Conceptos" menu entry is added only when the list holds no objects.
            If GetRecordList().GetItemCount() = 0 Then AgregarMenuConfig("Conceptos", 1, 1)

            MostrarGuardar(False)

            'Asignamos el Título
            Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Nombre, "", ColeccionImpuestos, String.Empty)
            ocxCatalogoFiscal.Iniciar(AppGlobals.Connection, "")

        Else

            ' A nonzero tab locks its record before it is shown, and is locked only once.
            If Not GetRecordList().IsEnabledById(IndiceContenido) Then GetRecordList().SetEnabledById(IndiceContenido, True)

        End If

    End Sub


    Public Overrides Sub GeneralHabilitado(ByVal Valor As Boolean) Handles ocxCatalogoFiscal.GeneralHabilitado
        MyBase.GeneralHabilitado(Valor)
    End Sub

    Private Sub Cargar_Ficha(ByVal Ficha As Long)

        ' A tab that has already been read is not reloaded, so unsaved edits survive switching
        ' tabs. Cancelar clears the flag to force a reread.
        If GetRecordList().IsLockedById(Ficha) Then Exit Sub

        If Nuevo Then
            ' A new record also goes through the locking branch of ConfigurarToolBar.
            ConfigurarToolBar(1)

            ocxCatalogoFiscal.CodigoFiscal = String.Empty

            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)

            MostrarGuardar(True)
        Else
            Select Case Ficha

                Case 1
                    ' PASO 1 --> COGER TODOS LOS REGISTROS RELACIONADOS CON EL CÓDIGO DESEADO

                    Using Tabla As DataTable = AppGlobals.Connection.Consultar(dcCMA & CStr(Indice), True)

                        ' PASO 2 --> CARGAR LOS VALORES EN LOS CONTROLES
                        AppGlobals.Connection.CargarCamposVentana(Me, Campos, Tabla, cCadena, False)

                        ' Coger la primera fila y cargar los valores en los campos
                        With Tabla.Rows(0)
                            ' ValorImpVen is set only here. A new record keeps the Integer default
                            ' of 0, which hides the catalogue's save button in MostrarGuardar.
                            ValorImpVen = CType(.Item(CamposImpuesto.ImpuestoVenta), Byte)

                            ocxCatalogoFiscal.CodigoFiscal = CStr(.Item(CamposImpuesto.CodigoFiscal))
                        End With
                    End Using

            End Select

            ' Por si acaso, asignar que NO se han modificado los datos contenidos en los valores del diccionario
            GetRecordList().SetFlaggedById(Ficha, False)

            GetRecordList().SetLockedById(Ficha, True)

        End If
    End Sub

    Protected Overrides Function Guardar() As Boolean

        ' A new record the user never touched is not saved, and Guardar reports failure.
        If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Return False

        ' Validation must run before Guardar_Ficha1 writes the row. Guardar_Ficha1 also parses
        ' txtPorcentaje with CDec, which throws on non-numeric text.
        If Not Guardar_Ficha(1) Then Return False
        If Not Guardar_Ficha1(1) Then Return False


        ' Para que ponga a cero el Índice (en el caso de un Nuevo registro)
        If Nuevo Then
            ' After a new record is saved, Indice is reset and tab 1 is marked unread.
            ' Cargar_Ficha then takes the Nuevo branch and leaves a blank window ready for the
            ' next entry.
            Indice = 0

            ' Primero limpiar la ventana
            AppGlobals.Functions.LimpiarVentana(Me)

            ' Volvemos a decirle que la ficha 1 está cargada como NO LEÍDA. Para que se cargue la setencia NUEVO
            GetRecordList().SelectByNumber(1)
            GetRecordList().SetLockedById(1, False)

            Cargar_Ficha(1)
        Else

            'ocultamos el botón "Guardar"
            MostrarGuardar(False)

            'indicamos que la ficha está cargada como NO MODIFICADO.
            GetRecordList().SetFlaggedById(1, False)

        End If

        Return MyBase.Guardar()

    End Function

    ''' <summary>
    ''' An unmodified tab counts as valid.
    ''' </summary>
    Private Function Guardar_Ficha(ByVal Ficha As Long) As Boolean

        ' Si la ficha no ha sido modificada, no hay que guardar
        If Not GetRecordList().IsFlaggedById(Ficha) Then Return True

        Select Case Ficha
            Case 1

                ' Comprobar que los campos obligatorios no estén vacíos
                ' Codigo fiscal
                If ocxCatalogoFiscal.CodigoFiscal.Length = 0 Then
                    ' An empty fiscal code stops the save without showing any message.
                    Return False
                End If

                ' PASO 1 --> VALIDAR QUE TODOS LOS DATOS SON CORRECTOS
                With AppGlobals.Connection.ValidarCamposVentana(Me, Campos, cCadena, False)
                    If Not .Valido Then
                        GetRecordList().SelectByNumber(.IndiceContenido)
                        MsgBox(AppGlobals.Variables.MostrarSistema("", CInt(.MensajeError)), MsgBoxStyle.Information, "Atención")
                        AppGlobals.Functions.DarFoco(.Objeto, True)
                        Return False
                    End If
                End With
        End Select

        Return True

    End Function

    Private Function Guardar_Ficha1(ByVal Ficha As Long) As Boolean

        If Not GetRecordList().IsFlaggedById(Ficha) Then Return True

        Select Case Ficha

            ' The row is read with cBloqueo, and the catalogue values plus the bound fields are
            ' written before saving. Indice is then read back from Numero, and the list is
            ' refreshed with the percentage formatted to two decimals.
            Case 1

                ' PASO 1 --> COGEMOS TODOS LOS REGISTROS RELACIONADOS CON EL CÓDIGO DESEADO
                Using Tabla As DataTable = AppGlobals.Connection.Consultar(dcCMA & CStr(Indice), cBloqueo, True, True)

                    ' de todos los registros cogemos solo el primero
                    With Tabla.Rows(0)
                        ' PASO 3 --> CARGAMOS TODOS LOS DATOS EN EL RECORDSET
                        ' Campos que están relacionados con el ocx
                        .Item(CamposImpuesto.NumeroConcepto) = ocxCatalogoFiscal.NombreConcepto
                        .Item(CamposImpuesto.CodigoFiscal) = ocxCatalogoFiscal.CodigoFiscal

                        ' PASO 2 --> CARGAMOS TODOS LOS DATOS EN LOS CAMPOS DEL RECORDSET
                        ' Carga de los valores en el Recordset desde la ventana.
                        AppGlobals.Connection.GuardarCamposVentana(Me, Campos, Tabla, cCadena, False)

                        ' PASO 4 --> DECIMOS QUE EFECTIVAMENTE GUARDE LA LÍNEA
                        AppGlobals.Connection.Guardar(cBloqueo, True)

                        ' PASO 5 --> CARGAMOS EL CÓDIGO DEL REGISTRO PRINCIPAL PARA PODER CONTROLAR CUANDO ESTE GUARDADO EL REGISTRO
                        Indice = CType(.Item(CamposImpuesto.Numero), Long)

                        ' Se actualiza la lista con los datos actualizados por la clase
                        ActualizarListaDatos(Indice,
                            CType(.Item(CamposImpuesto.ImpuestoVenta), String) & cIgual & ocxCatalogoFiscal.NombreConcepto,
                            Format(CDec(txtPorcentaje.Text), cNumero2Decimales),
                            String.Empty, String.Empty, String.Empty, String.Empty)
                    End With
                End Using

        End Select

        Return True

    End Function

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)

        Select Case IndiceContenido
            Case 1
                AppGlobals.Functions.DarFoco(ocxCatalogoFiscal, False)
        End Select

        'Mostramos los botones "Guardar" y "Cancelar"
        MostrarGuardar(True)

    End Sub

    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        MyBase.MostrarGuardar(Valor)

        ' For values 0, 1 and 2 the catalogue's own save button is always hidden. Other values
        ' leave it as the base call set it.
        Select Case ValorImpVen
            Case 0, 1, 2
                ocxCatalogoFiscal.MostrarGuardar(False)
        End Select
    End Sub

    Protected Overrides Sub Cancelar()
        ' The tab is reread from the database only when something changed. Otherwise the controls
        ' already hold the stored values.
        If GetRecordList().IsFlaggedById(1) Then
            GetRecordList().SetLockedById(1, False)
            Cargar_Ficha(1)
        End If
        MostrarGuardar(False)
    End Sub

    Private Sub chkActivo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkActivo.CheckedChanged
        ' Changes are ignored before the window is loaded or activated, and while it is being
        ' filled.
        If Not Cargado Or Cargando Or Not Activado Then Return
        GetRecordList().SetFlaggedById(1, True)
    End Sub

    Private Sub ocxCatalogoFiscal_Modificado(ByVal Objeto As Object, ByVal bTamaño As Boolean) Handles ocxCatalogoFiscal.Modificado
        ' Any change in the catalogue control marks tab 1 as modified, without the Cargando check
        ' used for chkActivo.
        GetRecordList().SetFlaggedById(1, True)
        SendKeys.Send(dcActualizarTamaño)
    End Sub

End Class
