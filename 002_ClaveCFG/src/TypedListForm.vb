''' <summary>
''' Lists items for the current record, narrowed by an object type and a table number, and opens one
''' of two editing windows for them. Configure stores both values from its val_Recursivo and
''' val_Contador arguments on every call. Refreshes and edits that come later therefore use the
''' latest values, even when no reload happens. The values filter the query, decide which column is
''' hidden, and pick the editing window. ExecuteCommand maps command names to new, edit, a statement
''' on the selected item, and reload.
''' </summary>
Public NotInheritable Class TypedListForm

    Dim oTipoBusqueda As DrataLor.Estructuras.dcTipoObjeto
    Dim Num_Tabla As Byte

    Public Overrides Sub Configure(ByVal val_Activacion As Boolean, ByVal val_Seleccionado As Long, ByVal val_Recursivo As Long, ByVal val_Contador As Long, ByVal val_Tipo_ID As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Configure(val_Activacion, val_Seleccionado, val_Recursivo, val_Contador, val_Tipo_ID)

        ' The Long is converted to the enum with no range check, so any number is stored as given.
        oTipoBusqueda = val_Recursivo
        ' The counter becomes the table number and must fit in a Byte.
        Num_Tabla = val_Contador

        If val_Activacion = True Or Me.IsLoaded = False Then
            Me.InitializeList()

            ' Column 2 must exist after InitializeList; it is hidden for location searches
            ' before reading, and for table 1 after reading.
            If oTipoBusqueda = DrataLor.Estructuras.dcTipoObjeto.Localizacion Then
                ' Hiding is done by setting the column width to 0, and it needs at least three
                ' columns.
                Me.ItemListView.Columns(2).Width = 0
            End If

            Me.p4_Datos_Leer()
            Me.IsLoaded = True

            ' This check comes after the read, so for table 1 column 2 stays hidden even when it
            ' was not hidden for the search type.
            If Num_Tabla = 1 Then
                Me.ItemListView.Columns(2).Width = 0
            End If
        End If
    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal Elemento_Pulsado As String)
        If Me.IsDisposed = True Then Exit Sub

        Dim i_Resultado As Long

        Select Case Elemento_Pulsado

            Case StringResolver.Decode(-2072617754)
                Call Me.p_Abrir_Ficha(True)

            Case StringResolver.Decode(-2072617155)
                Call Me.p_Abrir_Ficha(False)

            Case StringResolver.Decode(-2072617195)
                i_Resultado = Me.GetSelectedItemId(False, False)
                ' The follow-up statement runs only for a positive ID from GetSelectedItemId, and that ID
                ' is joined into its text.
                If i_Resultado > 0 Then
                    ' The selected ID is joined between a fixed head and tail; nothing runs for an
                    ' ID of 0 or below.
                    Call FormManager.Connection.Ejecutar(StringResolver.Decode(-2072632193) & i_Resultado & StringResolver.Decode(-2072618526), False)
                End If

            Case StringResolver.Decode(-2072583286)
                Call Me.p4_Datos_Leer()

        End Select
    End Sub

    Private Sub p4_Datos_Leer()
        Dim odRow As System.Data.DataRow

        Me.BeginListUpdate(True)

        ' CStr on the enum produces its numeric value. So a search type with value 3 and Num_Tabla
        ' 1 join "3" and "1" into the query text, between the fixed parts.
        Using odTable As System.Data.DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072596267) & Me.RecordId & StringResolver.Decode(-2072630621) & CStr(oTipoBusqueda) & StringResolver.Decode(-2072595711) & Num_Tabla & StringResolver.Decode(-2072596231), True)
            For Each odRow In odTable.Rows
                ' The fourth display field is the text that MostrarSistema returns for a fixed key
                ' and the row's numeric code, converted with CInt.
                Call Me.AddListItem(CLng(odRow(StringResolver.Decode(-2072614484))), CStr(odRow(StringResolver.Decode(-2072616119))), CStr(odRow(StringResolver.Decode(-2072623971))), FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072633951), CInt(odRow(StringResolver.Decode(-2072623077)))), False, String.Empty, String.Empty, String.Empty)
            Next
        End Using

        Me.EndListUpdate(False)
    End Sub

    Protected Overrides Sub EditSelectedItem()
        Call Me.p_Abrir_Ficha(False)
    End Sub

    Private Sub p_Abrir_Ficha(ByVal val_Nuevo As Boolean)
        Dim i_Seleccionado As Long

        If Not val_Nuevo Then
            i_Seleccionado = FormManager.Functions.ItemID(Me.ItemListView)
            ' When no item ID comes back (zero), nothing opens.
            If i_Seleccionado = 0 Then Exit Sub
        Else
            i_Seleccionado = 0
        End If

        ' Table 0 and table 1 each open their own editing window. Any other table number opens
        ' nothing.
        Select Case Num_Tabla
            Case 0
                ' oTipoBusqueda is handed to the editing window, so it works with the same object
                ' type as the list.
                FormManager.OpenOrFocusForm(StringResolver.Decode(-2072633966), Me.RecordId, i_Seleccionado, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf Me.AddListItem), oTipoBusqueda, 0, Me.ObjectType, Nothing)
            Case 1
                FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587636), Me.RecordId, i_Seleccionado, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf Me.AddListItem), oTipoBusqueda, 0, Me.ObjectType, Nothing)
        End Select
    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            Return StringResolver.Decode(-2072595616)
        End Get
    End Property

End Class
