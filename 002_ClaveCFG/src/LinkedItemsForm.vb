Imports DrataLor

Public NotInheritable Class LinkedItemsForm
    Inherits BaseForm

    Private mID As Long
    Private mTipo As Estructuras.dcTipoObjeto

    Public Overrides Sub Configure(ByVal bNew As Boolean, ByVal lEmpresa As Long, ByVal lID As Long, ByVal lIDTipo As Long, ByVal lTipo As Estructuras.dcTipoObjeto)

        MyBase.Configure(bNew, lEmpresa, lID, lIDTipo, lTipo)

        mTipo = CType(lIDTipo, Estructuras.dcTipoObjeto)
        mID = lID

        ' decido si se carga el formulario o no
        If bNew = True Or IsLoaded = False Then
            Call InitializeList()

            ' carga el formulario
            Call CargarFormulario()

            ' cargados
            IsLoaded = True
        End If

    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal bytID As String)

        ' si esta descargado el formulario salgo
        If Me.IsDisposed = True Then Exit Sub

        Dim lngID As Long
        Select Case bytID
            ' nuevo
            Case clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Nuevo : Call NuevoRegistro(True)

                ' modificar campos
            Case clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Modificar : Call NuevoRegistro(False)

                ' borrar
            Case clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Borrar
                lngID = GetSelectedItemId(False, False)
                If lngID > 0 Then
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072605541) & CStr(lngID) & StringResolver.Decode(-2072618526), False)

                    Using dtDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072605480) & CStr(RecordId) & "AND IDObjetotipo=" & CStr(CInt(mTipo)) & StringResolver.Decode(-2072625302) & CStr(mID), True)
                        If dtDatos.Rows.Count > 0 AndAlso Not dtDatos.Rows(0).IsNull("CANAL_SALIENTE") Then
                            FormManager.Connection.Ejecutar(StringResolver.Decode(-2072604899) & CStr(dtDatos.Rows(0).Item("CANAL_SALIENTE")), False)
                        End If
                    End Using
                End If

                ' refrescar
            Case clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Refrescar : Call CargarFormulario()

        End Select

    End Sub

    Private Sub CargarFormulario()

        Dim strSQL As String
        Dim strTexto As String
        Dim drFila As DataRow

        ' pongo el control a cargar
        Call BeginListUpdate(True)

        ' obtengo los objetos
        strSQL = "SELECT * FROM TFI_Objetos_Correos_saliente WHERE idEmpresa=" & CStr(RecordId) & "AND IDObjetotipo=" & CStr(CInt(mTipo)) & StringResolver.Decode(-2072625302) & CStr(mID) & " ORDER BY DEFAULT_"

        Using dtDatos As DataTable = FormManager.Connection.Consultar(strSQL, True)
            For Each drFila In dtDatos.Rows
                strTexto = SessionManager.DecodeText(CStr(drFila("NOMBRE")))
                If ObjectType <> Estructuras.dcTipoObjeto.DEFECTO AndAlso CByte(drFila(StringResolver.Decode(-2072637304))) = 1 Then
                    strTexto = FormManager.Languages.MensajePantallaReferencia(ScreenName, StringResolver.Decode(-2072587006), 3, String.Empty) & StringResolver.Decode(-2072637500) & strTexto
                End If
                Call AddListItem(CLng(drFila("ID")), strTexto, SessionManager.DecodeText(CStr(drFila("idTipoObjeto"))), String.Empty, False, String.Empty, String.Empty, String.Empty)
            Next
        End Using

        ' descargo el control de cargando
        Call EndListUpdate(False)

    End Sub

    Protected Overrides Sub EditSelectedItem()
        Call NuevoRegistro(False)
    End Sub

    Private Sub NuevoRegistro(ByVal bNew As Boolean)

        Dim lngID As Long

        ' si es nuevo ningun codigo
        If bNew = True Then
            lngID = 0
        Else
            lngID = FormManager.Functions.ItemID(ItemListView)
            If lngID = 0 Then Exit Sub
        End If

        If ObjectType <> Estructuras.dcTipoObjeto.DEFECTO Then

            Dim fm As New ClaveCFG.frmCuentaCorreo
            Try
                With fm
                    .Cargar(lngID, RecordId, mID, CInt(mTipo), ObjectType)
                    .ShowDialog(FindForm)
                    Call CargarFormulario()
                End With
            Finally
                fm.Dispose()
            End Try

        Else
            ' abre la ficha de documentos del tipo
            FormManager.OpenOrFocusForm(StringResolver.Decode(-2072626824), RecordId, lngID, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), mID, CInt(mTipo), ObjectType, Nothing)
        End If

    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return StringResolver.Decode(-2072616640)
        End Get
    End Property

End Class
