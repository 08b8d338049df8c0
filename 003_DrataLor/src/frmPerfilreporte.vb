Partial Public Class frmPerfilreporte

    Public IndiceReporte As Int64
    Public NombreReporte As String
    Public LlaveReporte As String
    Public Modificando As Boolean = False
    Public ModoLectura As Boolean = False
    Dim bTerminoPerfil As Boolean = False
    Dim ClavePerfil As Collection
    Dim IndiceEmpresa As Int64
    Dim MisReportes As Integer = 0

    Sub New()

        SetStyle(ControlStyles.UserPaint Or ControlStyles.DoubleBuffer Or _
                 ControlStyles.AllPaintingInWmPaint, True)
        UpdateStyles()
        ' Requerido para Windows Forms.
        InitializeComponent()
    End Sub

    Public Event GeneralHabilitado(ByVal Valor As Boolean)
    Public Event CambiarReporte(ByVal NuevaVentana As Boolean, ByVal mIndiceReporte As Int64)
    Public Event Modificado(ByVal Valor As Boolean)

    Public Sub Cargar(ByVal mLlaveReporte As String, _
                      ByVal mEmpresa As Int64, _
                      ByVal mMisReportes As Integer)
        LlaveReporte = mLlaveReporte
        Me.MisReportes = mMisReportes + 1
        IndiceEmpresa = mEmpresa
        UiHelpers.ApplyFormLayout(Me, 1, Nombre, False, True, Nothing, True, Nothing)
        CargarControles()
        CargarListas()

    End Sub

    Private Sub CargarControles()
        Dim oc As Control
        Me.Text = Me.Text.Replace(ResourceStringDecoder.GetString(1884968693), String.Empty)
        AppUtilities.AddToolStripSeparator(Toolbar, ResourceStringDecoder.GetString(1884982619), String.Empty)
        Dim Origen As String = String.Empty
        oc = Toolbar
        UiHelpers.AddToolStripItem(Origen, oc, ResourceStringDecoder.GetString(1884980360), 2, ResourceStringDecoder.GetString(1884980360), String.Empty, 0, AddressOf BarraBotonClick, Nothing, 1, Nothing)
        Origen = Nombre
        oc = Toolbar
        UiHelpers.AddToolStripItem(Origen, oc, ResourceStringDecoder.GetString(1884980372), 1, String.Empty, String.Empty, 0, AddressOf BarraBotonClick, Nothing, 1, Nothing)
        AppUtilities.AddToolStripSeparator(Toolbar, ResourceStringDecoder.GetString(1884981213), String.Empty)
        Origen = String.Empty
        oc = Toolbar
        UiHelpers.AddToolStripItem(Origen, oc, ResourceStringDecoder.GetString(1884982340), 3, ResourceStringDecoder.GetString(1884982340), String.Empty, 0, AddressOf BarraBotonClick, Nothing, 1, Nothing)
        Origen = Nombre
        UiHelpers.AddGridColumn(Origen, GridOne, ResourceStringDecoder.GetString(1884980325), 0, 450, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
        Origen = Nombre
        UiHelpers.AddGridColumn(Origen, GridTwo, ResourceStringDecoder.GetString(1884980325), 0, 450, DataGridViewContentAlignment.NotSet, DrataLor.Estructuras.tvTipoCampo.Texto, 0, String.Empty)
        With FichasControl
            .Iniciar(My.Application.Info, AppUtilities.TitleFont, AppUtilities.HeaderFont)
            .PropiedadesColor(Color.Transparent, Color.Black, AppUtilities.Colors.FondoMarco, AppUtilities.Colors.TextoMarco)
            Origen = Nombre
            oc = FichasControl
            UiHelpers.AddToolStripItem(Origen, oc, ResourceStringDecoder.GetString(1884980339), 1, String.Empty, String.Empty, 1, Nothing, Nothing, 1, Nothing)
            Origen = Nombre
            oc = FichasControl
            UiHelpers.AddToolStripItem(Origen, oc, ResourceStringDecoder.GetString(1884980290), 2, String.Empty, String.Empty, 2, Nothing, Nothing, 1, Nothing)
            FichasControl.Dibujar = True
        End With
        PanelOne.Dock = DockStyle.Fill
        PanelOne.Hide()
        PanelTwo.Dock = DockStyle.Fill
        PanelOne.Hide()
        FichasControl.BotonSeleccionado(False, False) = 1
        ClavePerfil = New Collection

    End Sub

    Protected Overloads Sub BarraBotonClick(ByVal sender As Object, ByVal e As System.EventArgs)

        With (CType(sender, System.Windows.Forms.ToolStripItem))
            Select Case .Name
                Case ResourceStringDecoder.GetString(1884980360)
                    accionesherramientas(False)

                Case ResourceStringDecoder.GetString(1884982340)
                    EliminarReporteSeleccionado()

                Case ResourceStringDecoder.GetString(1884980372)
                    accionesherramientas(True)

            End Select
        End With


    End Sub
    Public ReadOnly Property Nombre As String
        Get
            Return ResourceStringDecoder.GetString(1884981146)
        End Get
    End Property

    Public Sub AbrirReporte(ByVal Forma As Form)
        CargarListas()
        AppUtilities.CenterFormOver(Forma, Me)
        Me.Show(Forma)
        bTerminoPerfil = True
        RaiseEvent GeneralHabilitado(False)
        Do While bTerminoPerfil
            Application.DoEvents()
            System.Threading.Thread.Sleep(AppUtilities.SessionNumber)
        Loop
        RaiseEvent GeneralHabilitado(True)
    End Sub

    Public Sub CargarReporte(ByVal mIndiceReporte As Int64)
        IndiceReporte = mIndiceReporte
        If IndiceReporte = 0 Then
            Using rst As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884981105) & CStr(SecurityProbe.CurrentUser.ID) & _
                              ResourceStringDecoder.GetString(1884953098) & LlaveReporte & _
                              ResourceStringDecoder.GetString(1884980305) & CStr(IndiceEmpresa) & _
                              ResourceStringDecoder.GetString(1884953144) & CStr(MisReportes) & _
                              ResourceStringDecoder.GetString(1884980225), _
                              True)
                With rst
                    If .Rows.Count = 0 Then
                        GuardarReporte(0, ResourceStringDecoder.GetString(1884980249), 0)
                        CargarListas()
                    Else
                        IndiceReporte = CLng(.Rows(0).Item(ResourceStringDecoder.GetString(1884948574)))
                    End If
                End With
            End Using
        End If
        Using rst As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884980720) & CStr(IndiceReporte), _
                              True)
            ClavePerfil.Clear()
            With rst.Rows(0)
                ModoLectura = CLng(.Item(ResourceStringDecoder.GetString(1884948637))) <> SecurityProbe.CurrentUser.ID
                'Nombre del reporte que cargo
                NombreReporte = CStr(.Item(ResourceStringDecoder.GetString(1884948660)))
                Dim ListaPropiedades() As String
                Dim Valores As String
                For Each Valores In Split(System.Text.Encoding.UTF8.GetString(CType(.Item(ResourceStringDecoder.GetString(1884949261)), Byte())), ResourceStringDecoder.GetString(1884980646))
                    If Valores.Length > 0 And Not Valores.StartsWith(ResourceStringDecoder.GetString(1884950252)) Then
                        ListaPropiedades = Split(Valores, ResourceStringDecoder.GetString(1884954014))
                        Dim oPerfilReporte As New ReportParameter
                        oPerfilReporte._paramName = ListaPropiedades(0)
                        oPerfilReporte._valueKind = ListaPropiedades(1)
                        oPerfilReporte._valueText = ListaPropiedades(2)
                        ClavePerfil.Add(oPerfilReporte, oPerfilReporte._paramName, Nothing, Nothing)
                        oPerfilReporte = Nothing
                    End If
                Next
                If NombreReporte = ResourceStringDecoder.GetString(1884980249) Then NombreReporte = String.Empty
            End With
        End Using
        Modificando = False
        RaiseEvent Modificado(False)
    End Sub

    Public Sub GuardarReporte(ByVal mIndiceReporte As Int64, _
                              ByVal mNombre As String, _
                              ByVal mCompartido As Byte)
        If ModoLectura Then Exit Sub
        Using rst As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884980656) & CStr(mIndiceReporte), _
                                                ResourceStringDecoder.GetString(1884980629), True, True)

            Dim reg As DataRow = Nothing

            If rst.Rows.Count = 0 Then
                reg = rst.NewRow
                rst.Rows.Add(reg)
                AppUtilities.Connection.ValoresPredeterminados(rst, reg)
                reg.Item(ResourceStringDecoder.GetString(1884948637)) = SecurityProbe.CurrentUser.ID
                reg.Item(ResourceStringDecoder.GetString(1884949251)) = MisReportes
                reg.Item(ResourceStringDecoder.GetString(1884948583)) = LlaveReporte
                reg.Item(ResourceStringDecoder.GetString(1884957598)) = IndiceEmpresa
            Else
                reg = rst.Rows(0)
            End If
            reg.Item(ResourceStringDecoder.GetString(1884950365)) = mCompartido
            reg.Item(ResourceStringDecoder.GetString(1884948660)) = mNombre
            AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1884980629), True)
            IndiceReporte = CLng(reg.Item(ResourceStringDecoder.GetString(1884948574)))
        End Using

        If mNombre <> ResourceStringDecoder.GetString(1884980249) Then
            NombreReporte = mNombre
            GuardarReporte()
            RaiseEvent CambiarReporte(False, IndiceReporte)
        Else
            NombreReporte = String.Empty
        End If

    End Sub

    Public Sub GuardarReporte()

        If ModoLectura Then Exit Sub
        Dim Valores As String = String.Empty
        Dim Propiedades As ReportParameter
        Using rst As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884980586) & CStr(IndiceReporte), _
                                                               ResourceStringDecoder.GetString(1884980629), True, True)
            For Each Propiedades In ClavePerfil
                If Valores.Length > 0 Then Valores &= ResourceStringDecoder.GetString(1884980646)
                Valores &= Propiedades._paramName & ResourceStringDecoder.GetString(1884954014) & _
                           Propiedades._valueKind & ResourceStringDecoder.GetString(1884954014) & _
                           Propiedades._valueText
            Next
            rst.Rows(0).Item(ResourceStringDecoder.GetString(1884949261)) = System.Text.Encoding.UTF8.GetBytes(Valores)
            AppUtilities.Connection.Guardar(ResourceStringDecoder.GetString(1884980629), True)
        End Using
        Modificando = False
        RaiseEvent Modificado(False)
    End Sub

    Public Sub GuardarComo(ByVal Forma As Form, _
                           ByVal Nuevo As Boolean)
        Using obNombres As New frmPerfilReporteNombre
            With obNombres
                If Nuevo Then
                    .Cargar(0, LlaveReporte, Me, MisReportes, IndiceEmpresa)
                Else
                    .Cargar(IndiceReporte, LlaveReporte, Me, MisReportes, IndiceEmpresa)
                End If
                AppUtilities.CenterFormOver(Forma, obNombres)
                .Show(Forma)
                RaiseEvent GeneralHabilitado(False)
                Do While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(AppUtilities.SessionNumber)
                Loop
                RaiseEvent GeneralHabilitado(True)
                'Si cancela el proceso no cambia
                If .Cancelado Then Exit Sub
            End With
        End Using

    End Sub

    Private NotInheritable Class ReportParameter
        Public _valueText As String
        Public _valueKind As String
        Public _paramName As String
        Public Function GetTypedValue() As Object
            Select Case _valueKind
                Case ResourceStringDecoder.GetString(1884953851)
                    Return _valueText
                Case ResourceStringDecoder.GetString(1884953800)
                    Return CLng(_valueText)
                Case ResourceStringDecoder.GetString(1884953823)
                    Return CDbl(_valueText)
                Case ResourceStringDecoder.GetString(1884953772)
                    Return CDate(_valueText)
                Case ResourceStringDecoder.GetString(1884953783)
                    Return CByte(_valueText)
                Case ResourceStringDecoder.GetString(1884953730)
                    Return CInt(_valueText)
                Case ResourceStringDecoder.GetString(1884953759)
                    Return CSng(_valueText)
                Case ResourceStringDecoder.GetString(1884953744)
                    Return CUInt(_valueText)
                Case ResourceStringDecoder.GetString(1884953811)
                    Return CULng(_valueText)
            End Select
            Return 0
        End Function

        Public Sub SetValueFromObject(ByVal Valor As Object)
            If TypeOf (Valor) Is String Then
                _valueKind = ResourceStringDecoder.GetString(1884953851)
            ElseIf TypeOf (Valor) Is Long Then
                _valueKind = ResourceStringDecoder.GetString(1884953800)
            ElseIf TypeOf (Valor) Is Double Then
                _valueKind = ResourceStringDecoder.GetString(1884953823)
            ElseIf TypeOf (Valor) Is DateTime Then
                _valueKind = ResourceStringDecoder.GetString(1884953772)
            ElseIf TypeOf (Valor) Is Byte Then
                _valueKind = ResourceStringDecoder.GetString(1884953783)
            ElseIf TypeOf (Valor) Is Integer Then
                _valueKind = ResourceStringDecoder.GetString(1884953730)
            ElseIf TypeOf (Valor) Is Single Then
                _valueKind = ResourceStringDecoder.GetString(1884953759)
            ElseIf TypeOf (Valor) Is UInteger Then
                _valueKind = ResourceStringDecoder.GetString(1884953744)
            ElseIf TypeOf (Valor) Is ULong Then
                _valueKind = ResourceStringDecoder.GetString(1884953811)
            End If
            _valueText = CStr(Valor)
        End Sub

    End Class

#Region "Eventos de formulario padre"
    Private Sub Forma_Closing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If bTerminoPerfil Then
            Me.Hide()
            e.Cancel = True
        End If
        bTerminoPerfil = False
    End Sub

    Private Sub Fichas_BotonAplicado(ByVal Sender As objFichas.Fichas, ByVal mLlaveControl As String, ByVal mIndice As Long, ByRef mCancelar As Boolean, ByVal mCambiando As Boolean) Handles FichasControl.BotonAplicado

        Select Case mIndice
            Case 1
                Me.PanelOne.Show()
                PanelTwo.Hide()
                AppUtilities.SetToolItemVisible(Me.Toolbar, ResourceStringDecoder.GetString(1884982340), True, False)
            Case 2
                Me.PanelOne.Hide()
                PanelTwo.Show()
                AppUtilities.SetToolItemVisible(Me.Toolbar, ResourceStringDecoder.GetString(1884982340), False, False)
        End Select
    End Sub

#End Region

    Private Sub CargarListas()
        Dim Fila As Integer
        Dim Mostrar As Byte
        Dim Predeterminado As Boolean = False
        Using rst As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884980565) & CStr(SecurityProbe.CurrentUser.ID) & _
                                   ResourceStringDecoder.GetString(1884953144) & CStr(MisReportes) & _
                                   ResourceStringDecoder.GetString(1884953098) & LlaveReporte & _
                                   ResourceStringDecoder.GetString(1884981001) & CStr(IndiceEmpresa) & _
                                   ResourceStringDecoder.GetString(1884980225), True)
            Fila = 0
            GridOne.Rows.Clear()
            For Each reg As DataRow In rst.Rows
                Mostrar = 0
                If CStr(reg.Item(ResourceStringDecoder.GetString(1884948660))) = ResourceStringDecoder.GetString(1884980249) Then
                    If Not Predeterminado Then
                        Predeterminado = True
                        Mostrar = 1
                    End If
                Else
                    Mostrar = 1
                End If
                If Mostrar = 1 Then
                    GridOne.RowCount += 1
                    GridOne.Rows(Fila).Cells(ResourceStringDecoder.GetString(1884980503)).Value = CStr(reg.Item(ResourceStringDecoder.GetString(1884948660)))
                    GridOne.Rows(Fila).Tag = CLng(reg.Item(ResourceStringDecoder.GetString(1884948574)))
                    Fila += 1
                End If
            Next
            If GridOne.Rows.Count = 0 Then
                GridOne.RowCount = 1
                GridOne.Rows(0).Cells(ResourceStringDecoder.GetString(1884980503)).Value = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 40, String.Empty)
                GridOne.Rows(0).Tag = 0
            End If
        End Using
        Dim Indice As Integer
        Using rst As DataTable = AppUtilities.Connection.Consultar(ResourceStringDecoder.GetString(1884979941) & LlaveReporte & _
                                   ResourceStringDecoder.GetString(1884979893) & CStr(SecurityProbe.CurrentUser.ID) & _
                                   ResourceStringDecoder.GetString(1884979862) & CStr(IndiceEmpresa) & _
                                   ResourceStringDecoder.GetString(1884980225), True)
            GridTwo.RowCount = rst.Rows.Count
            Indice = 0
            For Each reg As DataRow In rst.Rows
                GridTwo.Rows(Indice).Cells(ResourceStringDecoder.GetString(1884980503)).Value = CStr(reg.Item(ResourceStringDecoder.GetString(1884948660)))
                GridTwo.Rows(Indice).Tag = CLng(reg.Item(ResourceStringDecoder.GetString(1884948574)))
                Indice += 1
            Next
            If GridTwo.Rows.Count = 0 Then
                GridTwo.RowCount = 1
                GridTwo.Rows(0).Cells(ResourceStringDecoder.GetString(1884980503)).Value = AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 40, String.Empty)
                GridTwo.Rows(0).Tag = 0
            End If
        End Using
    End Sub

    Private Sub BuscaenClave()
        If ClavePerfil Is Nothing Then Exit Sub
        ClavePerfil.Clear()
    End Sub


    Public Function LeerValor(ByVal mNombre As String, ByVal mValorDefault As Object) As Object
        If ClavePerfil.Contains(mNombre) Then
            Return CType(ClavePerfil.Item(mNombre), ReportParameter).GetTypedValue
        End If
        Return mValorDefault
    End Function

    Public Sub GuardarValor(ByVal mNombre As String, ByVal mValor As Object)
        If mNombre Is Nothing Then Exit Sub
        Dim DoComplemento As ReportParameter = Nothing
        Dim ComplementoAnterior As String = String.Empty
        If ClavePerfil.Contains(mNombre) Then
            DoComplemento = CType(ClavePerfil.Item(mNombre), ReportParameter)
            ComplementoAnterior = DoComplemento._valueText
        Else
            DoComplemento = New ReportParameter
            DoComplemento._paramName = mNombre
            ClavePerfil.Add(DoComplemento, mNombre)
        End If
        DoComplemento.SetValueFromObject(mValor)
        If DoComplemento._valueText <> ComplementoAnterior Then
            Modificando = True
            RaiseEvent Modificado(True)
        End If
    End Sub

    Private Sub tvMostraMisReportes_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridOne.CellDoubleClick, GridTwo.CellDoubleClick
        With e
            If .RowIndex < 0 Then Exit Sub
        End With
        accionesherramientas(False)
    End Sub

    Private Sub accionesherramientas(ByVal Aceptar As Boolean)
        Dim mReportNULL As Int64 = 0
        Select Case CInt(FichasControl.BotonSeleccionado(False, True))
            Case 1
                mReportNULL = AppUtilities.GetSelectedRowId(GridOne)
            Case 2
                mReportNULL = AppUtilities.GetSelectedRowId(GridTwo)
                ModoLectura = True
        End Select
        If mReportNULL = 0 Then Exit Sub
        If Not Aceptar Then
            If Not ConfirmarReporte() Then Exit Sub
            CargarReporte(mReportNULL)
        End If
        RaiseEvent CambiarReporte(Aceptar, mReportNULL)
        Me.Hide()
        bTerminoPerfil = False
    End Sub

    Public Function ConfirmarReporte() As Boolean
        'Si esta con lecura no tiene perfil reporte
        If ModoLectura Then Return True
        If Modificando And NombreReporte <> String.Empty Then
            Dim response As MsgBoxResult = _
            MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 2, String.Empty), _
                                  MsgBoxStyle.OkCancel Or _
                                  MsgBoxStyle.AbortRetryIgnore Or _
                                  MsgBoxStyle.Question Or _
                                  MsgBoxStyle.DefaultButton2, _
                                  AppUtilities.CurrentUserName)
            Select Case response
                Case MsgBoxResult.Yes
                    GuardarReporte()
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function

    Private Sub EliminarReporteSeleccionado()
        Dim mReportNULL As Int64 = 0
        Select Case CInt(FichasControl.BotonSeleccionado(False, True))
            Case 1
                mReportNULL = AppUtilities.GetSelectedRowId(GridOne)
                If CStr(GridOne.SelectedRows(0).Cells(ResourceStringDecoder.GetString(1884980503)).Value) = ResourceStringDecoder.GetString(1884980249) Then
                    MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 3, String.Empty), MsgBoxStyle.Information, AppUtilities.CurrentUserName)
                    Exit Sub
                End If
            Case 2
                mReportNULL = AppUtilities.GetSelectedRowId(GridTwo)
                ModoLectura = True
        End Select
        If mReportNULL = 0 Then Exit Sub
        Select Case MsgBox(AppUtilities.GetMessage(Nombre, ResourceStringDecoder.GetString(1884982306), 4, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, AppUtilities.CurrentUserName)
            Case MsgBoxResult.No : Exit Sub
        End Select
        AppUtilities.Connection.Ejecutar(ResourceStringDecoder.GetString(1884979816) & CStr(mReportNULL), False)
        CargarReporte(0)
        CargarListas()
        RaiseEvent CambiarReporte(False, 0)
    End Sub

    Public Sub EstadoGuardar(ByVal Valor As Boolean)
        Modificando = Valor
        RaiseEvent Modificado(Valor)
    End Sub
    Public Sub AgregarEventos(ByVal mControl As Control)
        Dim ctlHijo As Control
        For Each contenedor As Control In mControl.Controls
            ctlHijo = contenedor
            If TypeOf ctlHijo Is CheckBox Then
                AddHandler CType(ctlHijo, CheckBox).CheckedChanged, AddressOf CambiaValor

            End If
            If TypeOf ctlHijo Is RadioButton Then
                AddHandler CType(ctlHijo, RadioButton).CheckedChanged, AddressOf CambiaValor
            End If
        Next
    End Sub

    Public Sub QuitarEventos(ByVal mControl As Control)

        Dim ctlHijo As Control

        For Each contenedor As Control In mControl.Controls
            ctlHijo = contenedor
            If TypeOf ctlHijo Is CheckBox Then
                RemoveHandler CType(ctlHijo, CheckBox).CheckedChanged, AddressOf CambiaValor

            End If
            If TypeOf ctlHijo Is RadioButton Then
                RemoveHandler CType(ctlHijo, RadioButton).CheckedChanged, AddressOf CambiaValor
            End If
        Next
    End Sub

    Private Sub CambiaValor(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is RadioButton AndAlso CType(sender, RadioButton).Checked Then
            Dim mBotonRadio As Control = CType(sender, Control)
            GuardarValor(CStr(mBotonRadio.Parent.Tag), CInt(mBotonRadio.Tag))
            mBotonRadio = Nothing
        End If
        If TypeOf sender Is CheckBox Then
            With CType(sender, CheckBox)
                GuardarValor(CStr(.Tag), CByte(IIf(.Checked, 1, 0)))
            End With
        End If
    End Sub
End Class
