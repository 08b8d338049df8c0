Public NotInheritable Class SimpleListForm

    Public Overrides Sub ApplyState(ByVal val_Activacion As Boolean, ByVal val_Seleccionado As Long, ByVal val_Recursivo As Long, ByVal val_Contador As Long, ByVal val_Tipo_ID As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.ApplyState(val_Activacion, val_Seleccionado, val_Recursivo, val_Contador, val_Tipo_ID)

        ' Rebuilds the list when the window is activated or on its first state call only.
        If val_Activacion = True Or Me.p1_Cargado = False Then
            Me.p2_Inicializar_Ficha()
            Me.p4_Datos_Leer()
            Me.p1_Cargado = True
        End If
    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal Elemento_Pulsado As String)
        ' Commands reaching a closed window are ignored.
        If Me.IsDisposed = True Then Exit Sub

        Dim i_Resultado As Long

        Select Case Elemento_Pulsado

            Case StringResolver.Decode(-2072617754)
                Call Me.p_Abrir_Ficha(True)

            Case StringResolver.Decode(-2072617155)
                Call Me.p_Abrir_Ficha(False)

            Case StringResolver.Decode(-2072617195)
                i_Resultado = Me.p4_Borrar(False, False)
                ' The follow-up statement runs only for a positive ID from p4_Borrar, and that ID
                ' is joined into its text.
                If i_Resultado > 0 Then
                    Call FormManager.Connection.Ejecutar(StringResolver.Decode(-2072557470) & i_Resultado & StringResolver.Decode(-2072618526), False)
                End If

            Case StringResolver.Decode(-2072583286)
                Call Me.p4_Datos_Leer()

        End Select
    End Sub

    Private Sub p4_Datos_Leer()
        Dim odRow As System.Data.DataRow

        Me.p8_Progreso_Modo(True)

        ' Each row fills only the ID and the first text column; the other columns stay empty and
        ' no group is used.
        Using odTable As System.Data.DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072557391) & Me.i_IDFichaActual & StringResolver.Decode(-2072557325), True)
            For Each odRow In odTable.Rows
                Call Me.p8_Anadir(CLng(odRow(StringResolver.Decode(-2072614484))), CStr(odRow(StringResolver.Decode(-2072614497))), String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
            Next
        End Using

        Me.p8_Actualizacion_Modo(False)
    End Sub

    Protected Overrides Sub EditSelectedItem()
        Call Me.p_Abrir_Ficha(False)
    End Sub

    Private Sub p_Abrir_Ficha(ByVal val_Nuevo As Boolean)
        Dim i_Seleccionado As Long

        If Not val_Nuevo Then
            i_Seleccionado = FormManager.Functions.ItemID(Me.lv_Datos)
            ' With nothing selected, editing does nothing; a new entry opens with ID 0.
            If i_Seleccionado = 0 Then Exit Sub
        Else
            i_Seleccionado = 0
        End If

        ' p8_Anadir is handed over so the editing window can put its result back into this list.
        FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587604), Me.i_IDFichaActual, i_Seleccionado, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf Me.p8_Anadir), 0, 0, Me.i_TipoFicha, Nothing)
    End Sub

    Public Overrides Function GetFormKey() As String
        Return StringResolver.Decode(-2072614317)
    End Function

End Class
