' Lists the provider-service entries of one kind for the current record, and opens a detail form
' to add or edit them. Configure narrows Tipo to the service kind held in mTipo. CargaInicial uses
' that kind to pick its query, and AbrirItem uses it to limit new entries. ExecuteCommand routes
' resolved command texts to opening a new or selected item, running a statement on the selected
' id, or reloading. The detail form receives AddListItem as a callback, so saved rows are pushed
' back into this list.
Partial Public NotInheritable Class ProviderServiceForm
    Inherits BaseForm

#Region "Region de Variables y Propiedades"
    Private mTipo As DrataLor.Estructuras.srTipoProveedorServicio

    Public Overrides ReadOnly Property ScreenName As String
        Get
            Return StringResolver.Decode(-2072605147)
        End Get
    End Property
#End Region

#Region "Region de InitializeList y Abrir la PAntalla"
    Public Overloads Overrides Sub Configure(ByVal Nuevo As Boolean, ByVal ItemID As Long, ByVal Indice As Long, ByVal Tipo As Long, ByVal Modulo As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(Nuevo, ItemID, Indice, Tipo, Modulo)
        ' CByte throws OverflowException when Tipo is outside 0 to 255, so only byte-sized kinds
        ' reach mTipo.
        mTipo = CType(CByte(Tipo), DrataLor.Estructuras.srTipoProveedorServicio)
        ' The list is rebuilt only for a new setup or on the first call, so a repeat call with
        ' Nuevo False leaves the current rows in place.
        If Nuevo Or Not IsLoaded Then
            InitializeList()
            CargaInicial()
            IsLoaded = True
        End If
    End Sub
#End Region

#Region "Region de InitializeList Pantalla"
    Protected Overrides Sub ExecuteCommand(ByVal Accion As String)
        'Si se encontró que está destruído, no ejecutar nada
        If Me.IsDisposed Then
            Exit Sub
        End If

        Dim Cual As Long
        Select Case Accion
            Case StringResolver.Decode(-2072617754)
                AbrirItem(True)

            Case StringResolver.Decode(-2072617155)
                AbrirItem(False)

            Case StringResolver.Decode(-2072617195)
                Cual = GetSelectedItemId(False, False)
                ' The selected id is placed between two resolved texts to form the statement, and
                ' an id of 0 or less runs nothing.
                If Cual > 0 Then
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072557376) & Cual & StringResolver.Decode(-2072618526), False)
                End If

            Case StringResolver.Decode(-2072583286)
                CargaInicial()

        End Select

    End Sub
#End Region

#Region "Region de Cargar los Datos Generales"
    Private Sub CargaInicial()
        ' BeginListUpdate and EndListUpdate sit outside the Select, so a kind with no matching
        ' Case still closes the update and leaves the list empty.
        BeginListUpdate(True)

        'Asignar Grid
        Select Case mTipo
            ' Telefonia uses its own leading query text, while TV, Catalogo and INET share one.
            ' The three differ only in the kind number placed after RecordId, so RecordId 7 with
            ' INET yields the shared text, then 7, then the INET byte value.
            Case DrataLor.Estructuras.srTipoProveedorServicio.Telefonia
                Using Datos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556769) & RecordId & StringResolver.Decode(-2072622838) & CByte(mTipo) & StringResolver.Decode(-2072590634), True)
                    For Each Row As DataRow In Datos.Rows
                        ' The text column goes through SessionManager.DecodeText before it is
                        ' displayed, while the id column is used as read.
                        AddListItem(CLng(Row(StringResolver.Decode(-2072614484))), SessionManager.DecodeText(CStr(Row(StringResolver.Decode(-2072639184)))), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
                    Next
                End Using

            Case DrataLor.Estructuras.srTipoProveedorServicio.TV
                Using Datos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556671) & RecordId & StringResolver.Decode(-2072622838) & CByte(mTipo) & StringResolver.Decode(-2072590634), True)
                    For Each Row As DataRow In Datos.Rows
                        AddListItem(CLng(Row(StringResolver.Decode(-2072614484))), SessionManager.DecodeText(CStr(Row(StringResolver.Decode(-2072639184)))), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
                    Next
                End Using

            Case DrataLor.Estructuras.srTipoProveedorServicio.Catalogo
                Using Datos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556671) & RecordId & StringResolver.Decode(-2072622838) & CByte(mTipo) & StringResolver.Decode(-2072590634), True)
                    For Each Row As DataRow In Datos.Rows
                        AddListItem(CLng(Row(StringResolver.Decode(-2072614484))), SessionManager.DecodeText(CStr(Row(StringResolver.Decode(-2072639184)))), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
                    Next
                End Using

            Case DrataLor.Estructuras.srTipoProveedorServicio.INET
                Using Datos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072556671) & RecordId & StringResolver.Decode(-2072622838) & CByte(mTipo) & StringResolver.Decode(-2072590634), True)
                    For Each Row As DataRow In Datos.Rows
                        AddListItem(CLng(Row(StringResolver.Decode(-2072614484))), SessionManager.DecodeText(CStr(Row(StringResolver.Decode(-2072639184)))), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
                    Next
                End Using

        End Select

        'Deshabilitar campos
        EndListUpdate(False)
    End Sub
#End Region

    Protected Overrides Sub EditSelectedItem()
        AbrirItem(False)
    End Sub

    Private Sub AbrirItem(ByVal Nuevo As Boolean)
        Dim Cuales As Long

        If Not Nuevo Then
            Cuales = FormManager.Functions.ItemID(ItemListView)
            ' When no row is selected the id is 0, so editing stops here.
            If Cuales = 0 Then
                Exit Sub
            End If
        Else
            Cuales = 0
            ' Catalogo and INET allow only one entry per record. If one or more rows are already
            ' listed, a message appears and no form opens, while Telefonia and TV skip this check.
            Select Case mTipo
                Case DrataLor.Estructuras.srTipoProveedorServicio.Catalogo, DrataLor.Estructuras.srTipoProveedorServicio.INET
                    If ItemListView.Items.Count >= 1 Then
                        ' The message text comes from the language manager, keyed by this screen's
                        ' name and a resolved reference.
                        MsgBox(FormManager.Languages.MensajePantallaReferencia(ScreenName, StringResolver.Decode(-2072613175), 2, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                        Exit Sub
                    End If
            End Select
        End If

        ' AddListItem is handed over as the refresh callback so the detail form can push the saved
        ' row back into this list.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072590454), RecordId, Cuales, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), mTipo, 0, ObjectType, Nothing)
    End Sub
End Class
