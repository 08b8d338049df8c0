Partial Public NotInheritable Class DataListForm
    Inherits BaseForm

    'Descripción: Si es la primera vez que se carga el evento rellenaLista llamamos a las metodos
    ' que preparan la pantalla y cargan el listview
    Public Overrides Sub Configure(ByVal vfRellenalista As Boolean, ByVal vnuID As Long, ByVal vnuPadreID As Long, _
                                  ByVal vnuUltimoNivel As Long, ByVal vitTipoObjeto As DrataLor.Estructuras.dcTipoObjeto)

        MyBase.Configure(vfRellenalista, vnuID, vnuPadreID, vnuUltimoNivel, vitTipoObjeto)

        ' Runs on the first call and on any call asking for a refill; setting IsLoaded afterwards
        ' makes later calls without that flag skip the reload.
        If vfRellenalista Or Not Me.IsLoaded Then
            InitializeList()
            CargaListViewPlazaOpo()
            Me.IsLoaded = True
        End If

    End Sub

    '--------------------------------------------------------------------
    ' Toolbar
    '    Eventos de la Toolbar, las opciones que tenemos son las siguientes:
    '    Permite:
    '        Añadir Objetos
    '        Eliminar Objetos
    '        Referencia
    '        Recargar la lista
    '--------------------------------------------------------------------

    Protected Overrides Sub ExecuteCommand(ByVal vpstrNombreObjeto As String)
        ' A toolbar command can still arrive after the form has been disposed.
        If Me.IsDisposed Then Exit Sub

        Dim nuReferencia As Long

        Select Case vpstrNombreObjeto
            ' Add and remove share one routine: True means add, which opens the item form with ID
            ' 0.
            Case FormManager.tlbObjeto.tbbObjetoEditar.Nombre
                'Editar
                vfncToolbarEditar(True)
            Case FormManager.tlbObjeto.tbbObjetoEliminar.Nombre
                'Eliminar
                vfncToolbarEditar(False)
            Case FormManager.tlbObjeto.tbbReferencia.Nombre
                'Referencia
                nuReferencia = GetSelectedItemId(True, True)

                ' Zero or less means no reference is selected, so the localized message is shown
                ' instead.
                If nuReferencia > 0 Then
                    nuReferencia = GetSelectedItemId(False, False)
                    FormManager.Connection.Ejecutar("DELETE FROM ITEMCP WHERE ITEMCpItemCtID=" & CStr(nuReferencia) & " AND ITEMCpGOPtID=" & CStr(Me.RecordId), False)
                Else
                    Dim objIdiomas As DrataLor.clsIdiomas = FormManager.Languages
                    Dim strPantalla As String = ScreenName()
                    Dim strClave As String = objIdiomas.constRootSeleccioneIdioma
                    Dim strVacio As String = String.Empty
                    MsgBox(objIdiomas.MensajePantallaReferencia(strPantalla, strClave, 2, strVacio), MsgBoxStyle.Information, objIdiomas.mstrIdiomaInicializado)
                End If
            ' On this screen this button reloads the list rather than doing anything else.
            Case FormManager.tlbObjeto.tbbCalcularEspacio.Nombre
                'Recargamos la lista
                CargaListViewPlazaOpo()
        End Select

    End Sub

    'Descripción: Carga los objetos en el Listview
    Private Sub CargaListViewPlazaOpo()
        Dim rsData As DataRow

        Me.BeginListUpdate(True)

        'Cargamos el Listview
        Using ConjRs As DataTable = FormManager.Connection.Consultar("SELECT ITEMCtID,ITEMCtNombre FROM ITEMCT, ITEMCP " _
                                            + "WHERE ITEMCpItemCtID=ITEMCtID AND ITEMCpGOPtID=" & CStr(Me.RecordId), True)

            For Each rsData In ConjRs.Rows
                ' A null ID or name in a row makes CLng or CStr throw.
                Me.AddListItem(CLng(rsData("ITEMCtID")), CStr(rsData("ITEMCtNombre")), String.Empty, String.Empty, _
                             False, String.Empty, String.Empty, String.Empty)
            Next
        End Using

        Me.EndListUpdate(False)

    End Sub

    Protected Overrides Sub EditSelectedItem()
        Me.vfncToolbarEditar(False)
    End Sub

    Private Sub vfncToolbarEditar(ByVal vpblnAccion As Boolean)
        Dim lngID As Long

        If Not vpblnAccion Then
            lngID = FormManager.Functions.ItemID(ItemListView)
            ' Nothing selected yields 0, and nothing opens.
            If lngID = 0 Then Exit Sub
        Else
            'Añadir Objetos
            lngID = 0
        End If

        ' AddListItem is passed as the list refresh callback.
        FormManager.OpenOrFocusForm("ITEMCT", Me.RecordId, lngID, New ClaveCFG.frmDatos.ListRefreshHandler(AddressOf AddListItem), 0, 0, Me.ObjectType, Nothing)

    End Sub

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            ' Must match the designer Name, since it is passed as the screen key when fetching
            ' language messages.
            Return "frm_FichaShinw"
        End Get
    End Property

End Class
