Partial Public Class frmSeleccionGeneral
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region


#Region "Métodos rutinarios"

#Region "Filtrado rutinario"

    Private Sub FillListView(ByVal fText As String)

        'Variables para filtrar el contenido del control
        Dim _TablaElementos As DataTable
        Dim _DatosElementos As DataRow

        If fText = String.Empty Then
            RefreshListView(fText, Nothing)
            Exit Sub
        End If

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Dim _Cadena As String = AppUtilities.FormatAddress(fText, True, False, False, ResourceStringDecoder.GetString(1884986574))
        If _Cadena.Length = 0 Then Exit Sub

        _TablaElementos = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884986473) & Me._currentId & ResourceStringDecoder.GetString(1884986583) & _Cadena & ResourceStringDecoder.GetString(1884986872), True)

        '------------------------------------------------------------
        'Añadimos los datos al control
        '------------------------------------------------------------
        GetItemsList().BeginUpdate()
        GetItemsList().Items.Clear()
        GetItemsList().Sorted = False

        For Each _DatosElementos In _TablaElementos.Rows
            '------------------------------------------------------------
            Dim _Titulo As String = CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949261)))
            Dim _Imagen As String = SecurityProbe.DecodeText(CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251))))

            GetItemsList().Items.Add(New DrataLor.Estructuras.celValores(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _Titulo, _Imagen, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))

            '------------------------------------------------------------
        Next
        GetItemsList().EndUpdate()
        _TablaElementos.Dispose()
        _TablaElementos = Nothing

        '------------------------------------------------------------

        'Marcamos los elementos que se tuviesen seleccionados
        RefreshListView(fText, Nothing)

    End Sub

#End Region

#Region "Rutina recursiva"

    Private Sub ApplySearchFilter(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884986813) & Me._currentId & ResourceStringDecoder.GetString(1884987045) & Me._cityFilter & ResourceStringDecoder.GetString(1884987008), True)

            'Obtenemos el criterio de filtrado
            '------------------------------------------------------------
            CadenaBuscar(xRestFiltro, _FiltroBusqueda)

            'Añadimos los datos al control
            '------------------------------------------------------------
            BeginReload(False)

            For Each _DatosElementos In _TablaElementos.Rows
                '------------------------------------------------------------
                Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251)))}

                '------------------------------------------------------------
                If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                    'Comprobamos el filto de plantillas
                    '------------------------------------------------------------
                    If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, String.Empty, String.Empty)
                    End If
                End If

            Next
            GetItemsList().EndUpdate()
        End Using

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

#End Region

#End Region

#Region "Otros métodos"

#Region "Métodos rutinario de filtrado"

    ''' <summary>
    ''' Metodos para añadir elementos al control en base a la cadena insertada
    ''' </summary>
    ''' <param name="xRestFiltro">Filtro a aplicar</param>
    Private Sub SearchPrimaryGroup(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884986751) & Me._cityFilter & ResourceStringDecoder.GetString(1884986666), True)

            'Obtenemos el criterio de filtrado
            '------------------------------------------------------------
            CadenaBuscar(xRestFiltro, _FiltroBusqueda)

            'Añadimos los datos al control
            '------------------------------------------------------------
            BeginReload(True)

            For Each _DatosElementos In _TablaElementos.Rows
                '------------------------------------------------------------
                Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884948583))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251)))}

                '------------------------------------------------------------
                If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                    'Comprobamos el filto de plantillas
                    '------------------------------------------------------------
                    If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, String.Empty, String.Empty)
                    End If
                End If
                '------------------------------------------------------------
            Next

            EndReload()
        End Using

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

    ''' <summary>
    ''' Metodos para añadir elementos al control en base a la cadena insertada
    ''' </summary>
    ''' <param name="xRestFiltro">Filtro a aplicar</param>
    Private Sub SearchSecondaryGroup(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884986647) & Me._cityFilter & ResourceStringDecoder.GetString(1884985992), True)

            'Obtenemos el criterio de filtrado
            '------------------------------------------------------------
            CadenaBuscar(xRestFiltro, _FiltroBusqueda)

            'Añadimos los datos al control
            '------------------------------------------------------------
            BeginReload(True)

            For Each _DatosElementos In _TablaElementos.Rows
                '------------------------------------------------------------
                Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884948583))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251)))}

                '------------------------------------------------------------
                If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                    'Comprobamos el filto de plantillas
                    '------------------------------------------------------------
                    If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, String.Empty, String.Empty)
                    End If
                End If
                '------------------------------------------------------------
            Next

            EndReload()
        End Using

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

    ''' <summary>
    ''' Metodos para añadir elementos al control en base a la cadena insertada
    ''' </summary>
    ''' <param name="xRestFiltro">Filtro a aplicar</param>
    Private Sub SearchWithDetails(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow

        If xRestFiltro = String.Empty Then
            RefreshListView(xRestFiltro, _FiltroBusqueda)
            Exit Sub
        End If

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Dim _Cadena As String = AppUtilities.FormatLocationText(xRestFiltro).Replace(ResourceStringDecoder.GetString(1884985962), ResourceStringDecoder.GetString(1884985972)).Replace("\", "\\").Replace("'", "''")
        If _Cadena.Length = 0 Then Exit Sub

        Dim _Consulta As String = ResourceStringDecoder.GetString(1884985980) & Me._currentId & ResourceStringDecoder.GetString(1884986583) & _Cadena & ResourceStringDecoder.GetString(1884985869) & xRestFiltro.ToUpper().Trim().Replace("\", "\\").Replace("'", "''") & ResourceStringDecoder.GetString(1884986339) & Me._cityFilter & ResourceStringDecoder.GetString(1884986322)

        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(_Consulta, True)

            'Obtenemos el criterio de filtrado
            '------------------------------------------------------------
            If xRestFiltro.Length > 0 Then
                _FiltroBusqueda = Split(xRestFiltro, ResourceStringDecoder.GetString(1884948380))
            End If

            'Añadimos los datos al control
            '------------------------------------------------------------
            BeginReload(True)

            For Each _DatosElementos In _TablaElementos.Rows
                '------------------------------------------------------------
                Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884948583))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949261))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884948593))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884947148)))}

                '------------------------------------------------------------
                If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                    'Comprobamos el filto de plantillas
                    '------------------------------------------------------------
                    If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, String.Empty, String.Empty)
                    End If
                End If
                '------------------------------------------------------------
            Next

            EndReload()
        End Using

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

    ''' <summary>
    ''' Metodos para añadir elementos al control en base a la cadena insertada
    ''' </summary>
    ''' <param name="xRestFiltro">Filtro a aplicar</param>
    Private Sub SearchByCode(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884986242) & Me._currentId & ResourceStringDecoder.GetString(1884986180) & Me._cityFilter & ResourceStringDecoder.GetString(1884987008), True)

            'Obtenemos el criterio de filtrado
            '------------------------------------------------------------
            CadenaBuscar(xRestFiltro, _FiltroBusqueda)

            'Añadimos los datos al control
            '------------------------------------------------------------
            BeginReload(True)

            For Each _DatosElementos In _TablaElementos.Rows
                '------------------------------------------------------------
                Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251)))}

                '------------------------------------------------------------
                If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                    'Comprobamos el filto de plantillas
                    '------------------------------------------------------------
                    If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, String.Empty, String.Empty)
                    End If
                End If
                '------------------------------------------------------------
            Next

            EndReload()
        End Using

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

    ''' <summary>
    ''' Metodos para añadir elementos al control en base a la cadena insertada
    ''' </summary>
    ''' <param name="xRestFiltro">Filtro a aplicar</param>
    Private Sub SearchByKeyword(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884986203) & Me._cityFilter & ResourceStringDecoder.GetString(1884969590), True)

            'Obtenemos el criterio de filtrado
            '------------------------------------------------------------
            CadenaBuscar(xRestFiltro, _FiltroBusqueda)

            'Añadimos los datos al control
            '------------------------------------------------------------
            BeginReload(True)

            For Each _DatosElementos In _TablaElementos.Rows
                '------------------------------------------------------------
                Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884948583))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251)))}

                '------------------------------------------------------------
                If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                    'Comprobamos el filto de plantillas
                    '------------------------------------------------------------
                    If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, String.Empty, String.Empty)
                    End If
                End If
                '------------------------------------------------------------
            Next

            EndReload()
        End Using

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

    ''' <summary>
    ''' Metodos para añadir elementos al control en base a la cadena insertada
    ''' </summary>
    ''' <param name="xRestFiltro">Filtro a aplicar</param>
    Private Sub BuildGroupsAndItems(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Dim _FiltroOcultos As String = String.Empty
        If Not ShowInactive Then
            _FiltroOcultos = ResourceStringDecoder.GetString(1884985523)

        End If

        GetListView().Groups.Add(ResourceStringDecoder.GetString(1884979463), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 36, String.Empty))
        GetListView().Groups.Add(ResourceStringDecoder.GetString(1884979332), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884985477), 1, String.Empty))
        GetListView().Groups.Add(ResourceStringDecoder.GetString(1884985495), AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884985477), 2, String.Empty))

        If Me._cityFilter.Length = 0 Then

            Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884985440) & Me._currentId & ResourceStringDecoder.GetString(1884986180) & _FiltroOcultos & ResourceStringDecoder.GetString(1884985430), True)

                'Obtenemos el criterio de filtrado
                '------------------------------------------------------------
                CadenaBuscar(xRestFiltro, _FiltroBusqueda)

                'Añadimos los datos al control
                '------------------------------------------------------------
                BeginReload(True)

                For Each _DatosElementos In _TablaElementos.Rows

                    Dim _KeyGroup As String = String.Empty

                    If CLng(_DatosElementos(ResourceStringDecoder.GetString(1884957598))) = 0 Then
                        _KeyGroup = ResourceStringDecoder.GetString(1884965008)

                    Else
                        _KeyGroup = ResourceStringDecoder.GetString(1884964867)

                    End If
                    '------------------------------------------------------------
                    Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884948583))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251))), _KeyGroup}

                    '------------------------------------------------------------
                    If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                        'Comprobamos el filto de plantillas
                        '------------------------------------------------------------
                        If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                            AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, ResourceStringDecoder.GetString(1884979473) & _KeyGroup, String.Empty)
                        End If
                    End If
                Next
                EndReload()

            End Using

        Else

            Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884985391) & Me._cityFilter & ResourceStringDecoder.GetString(1884951757) & Me._currentId & ResourceStringDecoder.GetString(1884986180) & _FiltroOcultos & ResourceStringDecoder.GetString(1884985845), True)

                'Obtenemos el criterio de filtrado
                '------------------------------------------------------------
                CadenaBuscar(xRestFiltro, _FiltroBusqueda)

                'Añadimos los datos al control
                '------------------------------------------------------------
                BeginReload(True)

                For Each _DatosElementos In _TablaElementos.Rows

                    Dim _KeyGroup As String = String.Empty

                    If CLng(_DatosElementos(ResourceStringDecoder.GetString(1884957598))) = 0 Then
                        _KeyGroup = ResourceStringDecoder.GetString(1884965008)

                    Else
                        _KeyGroup = ResourceStringDecoder.GetString(1884964867)

                    End If
                    '------------------------------------------------------------
                    Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884948583))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251))), _KeyGroup}

                    '------------------------------------------------------------
                    If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                        'Comprobamos el filto de plantillas
                        '------------------------------------------------------------
                        If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                            AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, ResourceStringDecoder.GetString(1884979473) & _KeyGroup, String.Empty)
                        End If
                    End If
                Next
                EndReload()

            End Using

        End If

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

    ''' <summary>
    ''' Metodos para añadir elementos al control en base a la cadena insertada
    ''' </summary>
    ''' <param name="xRestFiltro">Filtro a aplicar</param>
    Private Sub SearchByName(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884985818) & Me._cityFilter & ResourceStringDecoder.GetString(1884985734), True)

            'Obtenemos el criterio de filtrado
            '------------------------------------------------------------
            CadenaBuscar(xRestFiltro, _FiltroBusqueda)

            'Añadimos los datos al control
            '------------------------------------------------------------
            BeginReload(True)

            For Each _DatosElementos In _TablaElementos.Rows
                '------------------------------------------------------------
                Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251)))}

                '------------------------------------------------------------
                If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                    'Comprobamos el filto de plantillas
                    '------------------------------------------------------------
                    If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, String.Empty, String.Empty)
                    End If
                End If
                '------------------------------------------------------------
            Next

            EndReload()
        End Using

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

    ''' <summary>
    ''' Metodos para añadir elementos al control en base a la cadena insertada
    ''' </summary>
    ''' <param name="xRestFiltro">Filtro a aplicar</param>
    Private Sub InitializeGroups(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow
        Dim _DatosGrupos As DataRow

        GetListView().Groups.Add(ResourceStringDecoder.GetString(1884979387), DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 40))

        Using _TablaGrupos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884985705) & Me._cityFilter & ResourceStringDecoder.GetString(1884985639), True)

            For Each _DatosGrupos In _TablaGrupos.Rows
                'Añadimos la plantilla
                '------------------------------------------------------------
                GetListView().Groups.Add(CStr(_DatosGrupos(ResourceStringDecoder.GetString(1884964624))), CStr(_DatosGrupos(ResourceStringDecoder.GetString(1884964624))))
            Next

        End Using
        '------------------------------------------------------------

        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884985608) & Me._cityFilter & ResourceStringDecoder.GetString(1884985039), True)

            'Obtenemos el criterio de filtrado
            '------------------------------------------------------------
            CadenaBuscar(xRestFiltro, _FiltroBusqueda)

            'Añadimos los datos al control
            '------------------------------------------------------------
            BeginReload(True)

            For Each _DatosElementos In _TablaElementos.Rows
                '------------------------------------------------------------
                Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884964624))) & ResourceStringDecoder.GetString(1884961679) & CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251)))}

                '------------------------------------------------------------
                If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                    'Comprobamos el filto de plantillas
                    '------------------------------------------------------------
                    If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, CStr(_DatosElementos(ResourceStringDecoder.GetString(1884964624))), String.Empty)
                    End If
                End If
                '------------------------------------------------------------
            Next

            EndReload()
        End Using

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

    ''' <summary>
    ''' Metodos para añadir elementos al control en base a la cadena insertada
    ''' </summary>
    ''' <param name="xRestFiltro">Filtro a aplicar</param>
    Private Sub LoadSelectionItems(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow

        AddGroupRange()

        Dim _FiltroOcultos As String = CStr(IIf(Not ShowInactive, ResourceStringDecoder.GetString(1884985000), String.Empty))

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884985021) & Me._currentId & ResourceStringDecoder.GetString(1884948380) & Me._cityFilter & ResourceStringDecoder.GetString(1884984913) & _FiltroOcultos & ResourceStringDecoder.GetString(1884984869), True)

            'Obtenemos el criterio de filtrado
            '------------------------------------------------------------
            CadenaBuscar(xRestFiltro, _FiltroBusqueda)

            'Añadimos los datos al control
            '------------------------------------------------------------
            BeginReload(True)

            For Each _DatosElementos In _TablaElementos.Rows
                '------------------------------------------------------------
                Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884948583))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949261))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251)))}

                If CByte(_DatosElementos(ResourceStringDecoder.GetString(1884972686))) = 0 Then
                    _ComparacionFiltrado(0) &= ResourceStringDecoder.GetString(1884948380) & AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 5, String.Empty)
                End If

                '------------------------------------------------------------
                If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                    'Comprobamos el filto de plantillas
                    '------------------------------------------------------------
                    If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, ResourceStringDecoder.GetString(1884979473) & CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251))), String.Empty)
                    End If
                End If
                '------------------------------------------------------------
            Next

            EndReload()
        End Using

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

    ''' <summary>
    ''' Metodos para añadir elementos al control en base a la cadena insertada
    ''' </summary>
    ''' <param name="xRestFiltro">Filtro a aplicar</param>
    Private Sub LoadCategoryItems(ByVal xRestFiltro As String)

        'Variables para filtrar el contenido del control
        Dim _FiltroBusqueda() As String = {}
        Dim _DatosElementos As DataRow

        'Localizamos el elemento dentro de la lista
        '------------------------------------------------------------
        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884984889) & Me._currentId & ResourceStringDecoder.GetString(1884948380) & Me._cityFilter & ResourceStringDecoder.GetString(1884985285), True)

            'Obtenemos el criterio de filtrado
            '------------------------------------------------------------
            CadenaBuscar(xRestFiltro, _FiltroBusqueda)

            'Añadimos los datos al control
            '------------------------------------------------------------
            BeginReload(True)

            For Each _DatosElementos In _TablaElementos.Rows
                '------------------------------------------------------------
                Dim _ComparacionFiltrado() As String = {CStr(_DatosElementos(ResourceStringDecoder.GetString(1884948583))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949261))), CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949251)))}

                '------------------------------------------------------------
                If ContainsAllTerms(_ComparacionFiltrado, _FiltroBusqueda) = 1 Then
                    'Comprobamos el filto de plantillas
                    '------------------------------------------------------------
                    If IsExcluded(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574)))) = 1 Then
                        AddRow(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _ComparacionFiltrado, String.Empty, String.Empty)
                    End If
                End If
                '------------------------------------------------------------
            Next

            EndReload()
        End Using

        '------------------------------------------------------------
        'Marcamos los elementos que se tuviesen seleccionados
        '------------------------------------------------------------
        RefreshListView(xRestFiltro, _FiltroBusqueda)

    End Sub

#End Region

#End Region

#Region "Métodos de carga de la rejilla"

    Private Sub FillGridRows()

        Dim _Fila As Integer

        Using _TablaElementos As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884985268) & Me._cityFilter, True)

            GetResultsGrid().RowCount = _TablaElementos.Rows.Count
            _Fila = 0

            'Añadimos los datos al control
            '------------------------------------------------------------
            For Each _DatosElementos As DataRow In _TablaElementos.Rows
                Dim _Texto As String = CStr(_DatosElementos(ResourceStringDecoder.GetString(1884949261))) & ResourceStringDecoder.GetString(1884968693) & CStr(_DatosElementos(ResourceStringDecoder.GetString(1884948583)))
                GetResultsGrid().Rows(_Fila).Cells(0).Value = _Texto
                GetResultsGrid().Rows(_Fila).Tag = New DrataLor.Estructuras.celValores(CLng(_DatosElementos(ResourceStringDecoder.GetString(1884948574))), _Texto, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty)
                _Fila += 1
            Next

        End Using

        FillGrid(String.Empty)

    End Sub

#End Region


End Class
