' Lists the records of one object type that belong to the current record, and opens a detail form
' to add or edit them. Configure stores the type and, on first load or a new setup, builds the
' list through InitializeList and CargaInicial. ExecuteCommand maps resolved command texts to four
' actions: opening a new item, opening the selected item, running a statement on the selected id,
' or reloading the list. AbrirItem hands AddListItem to the detail form so that saved rows come
' back into this list.
Partial Public NotInheritable Class ObjectTypeForm2
    Inherits BaseForm

#Region "Region de Variables y Propiedades"
    Private Modulo As DrataLor.Estructuras.dcTipoObjeto

    Public Overrides ReadOnly Property ScreenName As String
        Get
            Return StringResolver.Decode(-2072604677)
        End Get
    End Property
#End Region

#Region "Region de InitializeList y Abrir la PAntalla"
    Public Overloads Overrides Sub Configure(ByVal Nuevo As Boolean, ByVal ItemID As Long, ByVal Indice As Long, ByVal Tipo As Long, ByVal Modulo As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(Nuevo, ItemID, Indice, Tipo, Modulo)
        ' The type is taken from the Tipo argument, not from the Modulo parameter. CInt throws
        ' OverflowException when Tipo lies outside the Int32 range.
        Me.Modulo = CType(CInt(Tipo), DrataLor.Estructuras.dcTipoObjeto)
        ' The list is rebuilt only for a new setup or on the first call, so later calls with Nuevo
        ' False keep the rows already shown.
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
                ' An id of zero or less means nothing usable is selected, so no statement runs.
                If Cual > 0 Then
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072559093) & Cual, False)
                End If

            Case StringResolver.Decode(-2072583286)
                CargaInicial()

        End Select

    End Sub
#End Region

#Region "Region de Cargar los Datos Generales"
    Private Sub CargaInicial()
        BeginListUpdate(True)
        'Asignar Grid
        Using Datos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072559002) & CInt(Modulo) & StringResolver.Decode(-2072638447) & RecordId & StringResolver.Decode(-2072558967), True)
            For Each Row As DataRow In Datos.Rows
                AddListItem(CLng(Row(StringResolver.Decode(-2072614484))), CStr(Row(StringResolver.Decode(-2072614519))), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
            Next
        End Using
        'Deshabilitar campos
        EndListUpdate(False)
    End Sub
#End Region

#Region "Region de Actualizar los Datos del Elemento Seleccionado"
    Protected Overrides Sub EditSelectedItem()
        AbrirItem(False)
    End Sub

    Private Sub AbrirItem(ByVal Nuevo As Boolean)
        Dim Cuales As Long

        If Not Nuevo Then
            Cuales = FormManager.Functions.ItemID(ItemListView)
            ' An id of 0 means no row is selected, so no detail form opens.
            If Cuales = 0 Then
                Exit Sub
            End If
        Else
            ' An id of 0 tells the detail form to create a record rather than load one.
            Cuales = 0
        End If

        ' AddListItem is the refresh callback for the saved row.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072588128), RecordId, Cuales, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), Modulo, 0, ObjectType, Nothing)
    End Sub
#End Region

End Class
