' Lists the factors of the unit type passed in IdAuxiliar, edits them in a modal dialog and
' deletes them unless a flag on the row blocks it. Configure stores the type, loads the list on
' the first call or when Inicio is set, and on every call sets the width of column 1 from the
' type's own flag. NuevoElemento waits for the dialog to close and then reloads the whole list.
' The same flag column decides both the blocked delete and the suffix added to the shown text.
Imports DrataLor
Imports DrataLor.Estructuras

Public NotInheritable Class UnitFactorListForm

    ''' <summary>
    ''' Set from IdAuxiliar before the load, because each query appends it.
    ''' </summary>
    Private mTipoUnidad As Long

    Public Overrides Sub Configure(ByVal Inicio As Boolean, ByVal Identificador As Long, ByVal IdAuxiliar As Long, ByVal IdAuxiliar2 As Long, ByVal TipoObjetoAuxiliar As dcTipoObjeto)
        MyBase.Configure(Inicio, Identificador, IdAuxiliar, IdAuxiliar2, TipoObjetoAuxiliar)
        mTipoUnidad = IdAuxiliar

        ' Or evaluates both sides. After the first load, only Inicio True rebuilds the list here.
        If Inicio Or Not IsLoaded Then
            InitializeList()

            CargarListado()
            IsLoaded = True
        End If

        ' This runs on every Configure, even when no reload happens. Column 1 is 150 wide only
        ' when the type's flag is 1, and width 0 hides it otherwise. With no rows the width stays
        ' as it was.
        Using dtTipo As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072585429) & mTipoUnidad, True)
            If dtTipo.Rows.Count > 0 Then
                If CByte(dtTipo.Rows(0).Item(StringResolver.Decode(-2072616119))) = 1 Then
                    ItemListView.Columns(1).Width = 150
                Else
                    ItemListView.Columns(1).Width = 0
                End If
            End If
        End Using
    End Sub

    Protected Overrides Sub ExecuteCommand(ByVal Evento As String)
        ' Control de errores 
        If Me.IsDisposed Then Exit Sub

        ' Gestion de eventos
        Select Case Evento
            Case StringResolver.Decode(-2072617754)
                NuevoElemento(True)
            Case StringResolver.Decode(-2072617155)
                NuevoElemento(False)

            Case StringResolver.Decode(-2072617195)

                ' The id is read with (False, True), and the call with (True, False) follows only
                ' if the check passes.
                Dim nElementos As Long = GetSelectedItemId(False, True)
                If nElementos > 0 Then

                    Dim dtComprobar As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072552066) & nElementos, True)
                    Using dtComprobar
                        ' A flag of 1 blocks the delete. In CargarListado, a flag of 1 also
                        ' appends a suffix to the row text, so rows showing that suffix cannot be
                        ' deleted here.
                        If CByte(dtComprobar.Rows(0).Item(StringResolver.Decode(-2072621564))) = 1 Then
                            MsgBox(FormManager.Languages.MensajePantallaReferencia(ScreenName, StringResolver.Decode(-2072613175), 2, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                            Exit Sub
                        End If
                    End Using

                    ' The return value is discarded, and the delete statement uses nElementos from
                    ' the first read.
                    GetSelectedItemId(True, False)
                    FormManager.Connection.Ejecutar(StringResolver.Decode(-2072552105) & nElementos, False)
                End If

            Case StringResolver.Decode(-2072583286)
                CargarListado()

        End Select
    End Sub

    Private Sub CargarListado()
        BeginListUpdate(True)

        ' One item per row. The third value is a column formatted with a fixed pattern, and the
        ' fourth is the name, plus a separator and system text 8 when the row flag is 1.
        Using dtDatos As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072552030) & mTipoUnidad & StringResolver.Decode(-2072551979), True)
            For Each drDatos As DataRow In dtDatos.Rows
                AddListItem(CLng(drDatos.Item(StringResolver.Decode(-2072614484))), CStr(drDatos.Item(StringResolver.Decode(-2072616119))), Format(drDatos.Item(StringResolver.Decode(-2072623971)), StringResolver.Decode(-2072580109)), CStr(drDatos.Item(StringResolver.Decode(-2072614497))) & CStr(IIf(CByte(drDatos.Item(StringResolver.Decode(-2072621564))) = 1, StringResolver.Decode(-2072637500) & FormManager.Variables.MostrarSistema(StringResolver.Decode(-2072616734), 8), String.Empty)), False, String.Empty, String.Empty, String.Empty)
            Next
        End Using

        EndListUpdate(False)
    End Sub

    Protected Overrides Sub EditSelectedItem()
        NuevoElemento(False)
    End Sub

    ''' <summary>
    ''' With Inicio True, code 0 opens the dialog empty. Otherwise a missing selection (0) returns
    ''' before the dialog is created.
    ''' </summary>
    Private Sub NuevoElemento(ByVal Inicio As Boolean)
        Dim nCodigo As Long

        If Not Inicio Then
            nCodigo = FormManager.Functions.ItemID(ItemListView)
            If nCodigo = 0 Then Exit Sub
        Else
            nCodigo = 0
        End If

        Using frmEditar As New ClaveCFG.frmTipoUnidadFactor()
            With frmEditar
                ' The code, RecordId and unit type go to the dialog before it is shown.
                .Cargar(nCodigo, RecordId, mTipoUnidad, 0, Nothing)
                .ShowDialog(Me.FindForm)
                ' The list reloads after every close, because the ShowDialog result is not
                ' checked.
                CargarListado()
            End With
        End Using
    End Sub

    Public Overrides ReadOnly Property ScreenName As String
        Get
            Return StringResolver.Decode(-2072616825)
        End Get
    End Property

End Class
