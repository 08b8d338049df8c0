Imports DrataLor

Public NotInheritable Class ObjectListForm
    Inherits BaseForm

    Public Overrides Sub Configure(ByVal bNew As Boolean, ByVal lEmpresa As Long, ByVal lID As Long, ByVal lIDTipo As Long, ByVal lTipo As Estructuras.dcTipoObjeto)

        MyBase.Configure(bNew, lEmpresa, lID, lIDTipo, lTipo)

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
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072608534) & CStr(lngID) & StringResolver.Decode(-2072618526), False)
                End If

                ' refrescar
            Case clsConstantesGlobales.ACCION_BARRAHERRAMIENTA_Refrescar : Call CargarFormulario()

        End Select

    End Sub

    Private Sub CargarFormulario()

        Dim strSQL As String
        Dim drFila As DataRow

        ' pongo el control a cargar
        Call BeginListUpdate(True)

        '************************************************************
        '** cargo el listview
        ' creo los grupos-tipo de objetos
        With ItemListView.Groups
            If .Count = 0 Then
                .Add(clsConstantesGlobales.CLAVE_DICCIONARIO_IDIOMAS_TIPOFICHADATO & CStr(Estructuras.dcTipoObjeto.LINK_WEB), FormManager.Variables.MostrarTipoObjeto(Estructuras.dcTipoObjeto.LINK_WEB))
                .Add(clsConstantesGlobales.CLAVE_DICCIONARIO_IDIOMAS_TIPOFICHADATO & CStr(Estructuras.dcTipoObjeto.LINK_EMAIL), FormManager.Variables.MostrarTipoObjeto(Estructuras.dcTipoObjeto.LINK_EMAIL))
                .Add(clsConstantesGlobales.CLAVE_DICCIONARIO_IDIOMAS_TIPOFICHADATO & CStr(Estructuras.dcTipoObjeto.LINK), FormManager.Variables.MostrarTipoObjeto(Estructuras.dcTipoObjeto.LINK))
                .Add(clsConstantesGlobales.CLAVE_DICCIONARIO_IDIOMAS_TIPOFICHADATO & CStr(Estructuras.dcTipoObjeto.CUENTA_CORREO), FormManager.Variables.MostrarTipoObjeto(Estructuras.dcTipoObjeto.CUENTA_CORREO))
            End If
        End With

        ' obtengo los objetos
        strSQL = "SELECT * FROM TFI_Objetos WHERE idTipoObjeto=" & RecordId & " ORDER BY ID"
        Using dtDatos As DataTable = FormManager.Connection.Consultar(strSQL, True)
            For Each drFila In dtDatos.Rows
                Call AddListItem(CLng(drFila("ID")), CStr(drFila("NOMBRE")), String.Empty, String.Empty, False, clsConstantesGlobales.CLAVE_DICCIONARIO_IDIOMAS_TIPOFICHADATO & CStr(CLng(drFila("idTipoObjeto"))), String.Empty, String.Empty)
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

        FormManager.OpenOrFocusForm(clsConstantesGlobales.CLAVE_DICCIONARIO_IDIOMAS_CORREOS_ELECTRONICOS, RecordId, lngID, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), 0, 0, ObjectType, Nothing)

    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return StringResolver.Decode(-2072616533)
        End Get
    End Property
End Class
