' A Windows Forms user control for picking a payment method, which then exposes that method's
' credit terms and works out down payment, commission, instalment and interest amounts from a
' price. Iniciar must run first: it stores the connection, company, object type and work-group
' indices and calls ValidarAplicacion, which alone sets _Valido; while _Valido is False most
' properties return defaults and the IndiceFormaPago setter does nothing. AbrirSeleccion builds a
' filter of allowed method indices and shows a selection form, whose choice reaches
' FormasPagoSeleccionadas and then the IndiceFormaPago setter. That setter loads the database rows
' into the private fields and arrays that the read-only properties and the Valor functions read.
' Percent fields are stored as whole percentages and divided by 100 when read.
Imports DrataLor.Estructuras
Imports System.ComponentModel

Public Class ocxFormaPago
#Region "Declaraciones"
    'Variables locales
    Private _Valido As Boolean = False
    Private _Empresa As Long
    Private _TipoFormaPago As Byte
    Private _TipoCredito As Byte
    Private _TiempoDePago As Byte
    Private _TipoTiempoUnPago As Byte
    Private _TiempoPagoRenta As Byte
    ''' <summary>
    ''' Percentage fields (_InteresUnPago, _Anticipo, _PorcentajeInteresPeriodo, _Interes,
    ''' _PorcentajeComision) hold whole percentages, for example 5 for five percent.
    ''' </summary>
    Private _InteresUnPago As Decimal
    Private _Anticipo As Decimal
    Private _TotalParcialidades As Integer
    Private _TipoPeriodo As grTipoPeriodo
    Private _TipoInteres As Byte
    Private _PorcentajeInteresPeriodo As Decimal
    Private _FactorInteres As Decimal
    Private _InteresTotal As Decimal
    Private _ValorPeriodo As Byte
    ''' <summary>
    ''' Two interest slots, indexes 0 and 1, each paired with the same index in _DiasInteres.
    ''' </summary>
    Private _Interes As Decimal() = New Decimal(1) {}
    Private _DiasInteres As Integer() = New Integer(1) {}
    Private _TipoObjeto As dcTipoObjeto
    ''' <summary>
    ''' Serie, Serie2 and Serie3 have seven slots, reached by a 1-based document number minus one,
    ''' filled by the IndiceFormaPago setter and read by the indexed properties.
    ''' </summary>
    Private Serie As dcTipoObjeto() = New dcTipoObjeto(6) {}
    Private Serie2 As String() = New String(6) {}
    Private Serie3 As Long() = New Long(6) {}
    Private _FacturaPorPago As Byte
    Private _PagoAnticipado As Byte
    Private _Leyenda As String = String.Empty
    Private _CodigoComision As String = String.Empty
    Private _CodigoInteres As String = String.Empty
    Private _PorcentajeComision As Decimal
    Private _IncluirUltimoPago As Byte
    Private _TotalPagosAnticipo As Byte
    Private _TiempoCobertura As Byte
    ''' <summary>
    ''' For Cliente and Proveedor object types a value of 0 stops AbrirSeleccion before any
    ''' selection form is shown.
    ''' </summary>
    Private _IndiceCliente As Long
    Private _MetodoPago As String
    Private _IndicesGrupoTrabajo As Collection
    Private _Conexion As clsConexion
    'Eventos
    Public Event Modificado(ByVal sender As Object, ByVal AccionTeclado As Boolean)
    Public Event GeneralHabilitado(ByVal Valor As Boolean)
    Public Event InicioSeleccion(ByVal sender As Object)
#End Region

    Public Sub New()
        MyBase.New()
        Me.SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint, True)
        Me.UpdateStyles()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' _Conexion is stored before validation, and ValidarAplicacion does not return when a check
    ''' fails. mAplicacion must be an AssemblyInfo, or the CType in ValidarAplicacion throws
    ''' InvalidCastException.
    ''' </summary>
    Public Sub Iniciar(ByVal mConexion As clsConexion, ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mTipoObjeto As dcTipoObjeto, ByVal mIndicesGrupoTrabajo As Collection)
        _Conexion = mConexion
        Me.ValidarAplicacion(mAplicacion)
        _IndicesGrupoTrabajo = mIndicesGrupoTrabajo
        _Empresa = mEmpresa
        _TipoObjeto = mTipoObjeto

        MainTextBox.BackColor = Color.White
        UiHelpers.ResetControl(Me)
    End Sub

    Private Sub ValidarAplicacion(ByVal e As Object)
        Dim ai As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo = CType(e, Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)
        ' The calling assembly's name must equal one of five accepted names.
        If ai.AssemblyName <> ResourceStringDecoder.GetString(1884947680) And _
            ai.AssemblyName <> ResourceStringDecoder.GetString(1884947694) And _
            ai.AssemblyName <> ResourceStringDecoder.GetString(1884947709) And _
            ai.AssemblyName <> ResourceStringDecoder.GetString(1884947665) And _
            ai.AssemblyName <> ResourceStringDecoder.GetString(1884947616) Then

            Me.MostrarError(46)
            Exit Sub
        End If
        ' Because And is used, error 47 is raised only when the major version differs from 4 and
        ' the minor version also differs from 0.
        If ai.Version.Major <> 4 And ai.Version.Minor <> 0 Then
            Me.MostrarError(47)
            Exit Sub
        End If
        If ai.CompanyName <> ResourceStringDecoder.GetString(1884947467) Then
            Me.MostrarError(48)
            Exit Sub
        End If
        If ai.Trademark <> ResourceStringDecoder.GetString(1884947909) Then
            Me.MostrarError(49)
            Exit Sub
        End If

        ' Reached only when name, version, company and trademark all match.
        ai = Nothing
        Me._Valido = True
    End Sub

    ''' <summary>
    ''' Shows the numeric code in a message box, then spins in an empty loop, so control never
    ''' returns to the caller and the Exit Sub after each call is not reached.
    ''' </summary>
    Private Sub MostrarError(ByVal Codigo As Int64)
        Dim Et As Int64 = Codigo
        MsgBox(CStr(Et))
        Do
        Loop
    End Sub

    Private Sub SelectButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectButton.Click
        ' Clearing the text means the selection form gets no leftover search text.
        Me.MainTextBox.Text = String.Empty
        Me.AbrirSeleccion(False)
    End Sub

    Private Sub AbrirSeleccion(ByVal AccionTeclado As Boolean)
        ' A read-only control never opens the selection form.
        If Me.MainTextBox.ReadOnly Then Exit Sub
        RaiseEvent InicioSeleccion(Me)
        Using cp As New frmSeleccionGeneral
            With cp
                Dim Filtro As String = String.Empty
                Dim mTipoObjeto As dcTipoObjeto = _TipoObjeto
                ' Customers and suppliers first look up methods assigned to the entity. With no
                ' assigned rows, the filter falls back to every company method the work group may
                ' access. Otherwise the filter lists the assigned rows. A negative index leaves
                ' the filter empty.
                If mTipoObjeto = dcTipoObjeto.Cliente Then
                    If Me._IndiceCliente = 0 Then Exit Sub
                    If Me._IndiceCliente > 0 Then
                        ' The query text is built from the entity index and the constant 21.
                        Using Jd As DataTable = Me._Conexion.Consultar(ResourceStringDecoder.GetString(1885009377) & CStr(Me._IndiceCliente) & ResourceStringDecoder.GetString(1884952721) & CStr(21), True)
                            If Jd.Rows.Count = 0 Then
                                Filtro = Me.ObtenerFiltroFormasPago(ResourceStringDecoder.GetString(1885009375))
                            Else
                                Filtro = ResourceStringDecoder.GetString(1885009329)
                                ' Each row's value is appended after a separator, between a fixed
                                ' opening and a fixed closing fragment.
                                For Each MR As DataRow In Jd.Rows
                                    Filtro = Filtro _
                                    & ResourceStringDecoder.GetString(1884949069) & CStr(MR.Item(ResourceStringDecoder.GetString(1884947148)))
                                Next
                                Filtro = Filtro & ResourceStringDecoder.GetString(1885009284)
                            End If
                        End Using
                    End If
                ElseIf mTipoObjeto = dcTipoObjeto.Proveedor Then
                    If Me._IndiceCliente = 0 Then Exit Sub
                    If Me._IndiceCliente > 0 Then
                        Using Jd As DataTable = Me._Conexion.Consultar(ResourceStringDecoder.GetString(1885009377) & CStr(Me._IndiceCliente) & ResourceStringDecoder.GetString(1884952721) & CStr(21), True)
                            If Jd.Rows.Count = 0 Then
                                Filtro = Me.ObtenerFiltroFormasPago(ResourceStringDecoder.GetString(1885009304))
                            Else
                                Filtro = ResourceStringDecoder.GetString(1885009329)
                                For Each MR As DataRow In Jd.Rows
                                    Filtro = Filtro _
                                    & ResourceStringDecoder.GetString(1884949069) & CStr(MR.Item(ResourceStringDecoder.GetString(1884947148)))
                                Next
                                Filtro = Filtro & ResourceStringDecoder.GetString(1885009258)
                            End If
                        End Using
                    End If
                ElseIf mTipoObjeto = dcTipoObjeto.PresupuestoDocumento Then
                    ' Budget documents always use the permission-based filter, and contracts use
                    ' one fixed filter.
                    Filtro = Me.ObtenerFiltroFormasPago(ResourceStringDecoder.GetString(1885009278))
                ElseIf mTipoObjeto = dcTipoObjeto.Contrato Then
                    Filtro = ResourceStringDecoder.GetString(1885009232)
                End If

                ' With no method selected, the current text is passed as the initial search.
                ' Otherwise the search starts empty.
                If Me.IndiceFormaPago = 0 Then
                    .Cargar(tsgTipoSeleccion.FormaPago, Me._Empresa, 0, CLng(Me.MainTextBox.Tag), True, 0, Filtro, 0, String.Empty, Me.MainTextBox.Text, Nothing, False, Nothing)
                Else
                    .Cargar(tsgTipoSeleccion.FormaPago, Me._Empresa, 0, CLng(Me.MainTextBox.Tag), True, 0, Filtro, 0, String.Empty, String.Empty, Nothing, False, Nothing)
                End If
                ' The handler is attached only while this form is open and removed after the wait
                ' loop, so only this dialog's selection reaches the control.
                AddHandler cp.Seleccionados, AddressOf Me.FormasPagoSeleccionadas
                AppUtilities.CenterFormOver(Me.FindForm, cp)
                .Show(Me.FindForm)
                ' GeneralHabilitado(False) lets the host disable its other controls while the
                ' selector is open. It is re-enabled after the loop.
                RaiseEvent GeneralHabilitado(False)
                ' Waits without a modal call: it pumps messages and sleeps 10 ms until the form
                ' reports it is closed.
                Do While .Abierto
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(10)
                Loop
                RaiseEvent GeneralHabilitado(True)

                RemoveHandler cp.Seleccionados, AddressOf Me.FormasPagoSeleccionadas
                ' When nothing was chosen, focus goes back to the text box so the field can be
                ' filled.
                If CLng(Me.MainTextBox.Tag) = 0 Then AppUtilities.StartFocusTimer(Me.MainTextBox, False)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Queries the company's methods that match the criterion Ew. It keeps only rows that
    ''' VerificarPermiso allows for the stored work-group indices, appending each index after a
    ''' separator. With no permitted rows, the result is just the opening and closing fragments.
    ''' </summary>
    Private Function ObtenerFiltroFormasPago(ByVal Ew As String) As String
        Dim iD As String = ResourceStringDecoder.GetString(1885009329)
        Using Tabla As DataTable = Me._Conexion.Consultar(ResourceStringDecoder.GetString(1884986242) & CStr(Me._Empresa) & ResourceStringDecoder.GetString(1884986180) & Ew & ResourceStringDecoder.GetString(1884987008), True)
            For Each MR As DataRow In Tabla.Rows
                If Me._Conexion.VerificarPermiso(Me._IndicesGrupoTrabajo, CLng(MR.Item(ResourceStringDecoder.GetString(1884948574))), dcTipoObjeto.FormaPago, tsSeccion.GrupoTrabajoAccesoFormaPago) Then
                    iD = iD _
                    & ResourceStringDecoder.GetString(1884949069) & CStr(MR.Item(ResourceStringDecoder.GetString(1884948574)))
                End If
            Next
        End Using
        iD = iD & ResourceStringDecoder.GetString(1884953069)
        Return iD
    End Function

    ''' <summary>
    ''' Only the first item of the collection is used. An empty collection returns without setting
    ''' anything or raising events.
    ''' </summary>
    Private Sub FormasPagoSeleccionadas(ByVal LO As Long, ByVal Ew As Integer, ByVal tQ As Collection, ByRef Cx As Boolean)
        If tQ.Count = 0 Then Exit Sub
        ' Setting the property loads every detail of the chosen method.
        Me.IndiceFormaPago = CType(tQ.Item(1), celValores).Indice
        RaiseEvent GeneralHabilitado(True)
        RaiseEvent Modificado(Me, False)
    End Sub

    ''' <summary>
    ''' The getter reads the selected index from the text box Tag.
    ''' </summary>
    Public Property IndiceFormaPago() As Long
        Get
            If Me._Valido = False Then Return 0
            Return CLng(Me.MainTextBox.Tag)
        End Get
        Set(ByVal Value As Long)
            If Me._Valido = False Then Exit Property
            ' Zero clears the selection and resizes, then exits. Fields loaded earlier keep their
            ' values.
            If Value = 0 Then
                Me.MainTextBox.Tag = 0
                Me.MainTextBox.Text = String.Empty
                Me.Size = Me.ContainerPanel.PreferredSize
            End If
            If Value = 0 Then Exit Property
            Dim X As DataRow
            Using Tabla As DataTable = Me._Conexion.Consultar(ResourceStringDecoder.GetString(1885009198) & CStr(Value), True)
                ' Tag and the scalar fields change only when the method row exists. The
                ' per-document query and the defaults at the end still run when it does not.
                If Tabla.Rows.Count > 0 Then
                    Me.MainTextBox.Tag = Value
                    With Tabla.Rows(0)
                        Me._Interes(0) = CType(.Item(ResourceStringDecoder.GetString(1884957520)), Decimal)
                        Me._Interes(1) = CType(.Item(ResourceStringDecoder.GetString(1884959000)), Decimal)
                        Me._DiasInteres(0) = CType(.Item(ResourceStringDecoder.GetString(1884957530)), Integer)
                        Me._DiasInteres(1) = CType(.Item(ResourceStringDecoder.GetString(1884957486)), Integer)
                        Me._Leyenda = CType(.Item(ResourceStringDecoder.GetString(1884948593)), String)
                        Me._TipoFormaPago = CType(.Item(ResourceStringDecoder.GetString(1884948583)), Byte)
                        Me._TipoCredito = CType(.Item(ResourceStringDecoder.GetString(1884952821)), Byte)
                        Me._TipoTiempoUnPago = CType(.Item(ResourceStringDecoder.GetString(1884957564)), Byte)
                        Me._TiempoPagoRenta = CType(.Item(ResourceStringDecoder.GetString(1885009171)), Byte)
                        Me._TiempoDePago = CType(.Item(ResourceStringDecoder.GetString(1884957510)), Byte)
                        Me._Anticipo = CType(.Item(ResourceStringDecoder.GetString(1884949425)), Decimal)
                        Me._TotalParcialidades = CType(.Item(ResourceStringDecoder.GetString(1884950311)), Byte)
                        Me._TipoPeriodo = CType(.Item(ResourceStringDecoder.GetString(1884952096)), grTipoPeriodo)
                        Me._TipoInteres = CType(.Item(ResourceStringDecoder.GetString(1884949403)), Byte)
                        Me._InteresUnPago = CType(.Item(ResourceStringDecoder.GetString(1884955010)), Decimal)
                        Me._PorcentajeInteresPeriodo = CType(.Item(ResourceStringDecoder.GetString(1884957554)), Decimal)
                        Me._InteresTotal = CType(.Item(ResourceStringDecoder.GetString(1884957648)), Decimal)
                        Me._FactorInteres = CType(.Item(ResourceStringDecoder.GetString(1884968227)), Decimal)
                        Me._ValorPeriodo = CType(.Item(ResourceStringDecoder.GetString(1884949393)), Byte)
                        Me.MainTextBox.Text = .Item(ResourceStringDecoder.GetString(1884949251))
                        Me._FacturaPorPago = CType(.Item(ResourceStringDecoder.GetString(1884951668)), Byte)
                        Me._PagoAnticipado = CType(.Item(ResourceStringDecoder.GetString(1884951624)), Byte)
                        Me._IncluirUltimoPago = CType(.Item(ResourceStringDecoder.GetString(1884967707)), Byte)
                        Me._CodigoComision = .Item(ResourceStringDecoder.GetString(1884951634))
                        Me._CodigoInteres = .Item(ResourceStringDecoder.GetString(1885009181))
                        Me._PorcentajeComision = CType(.Item(ResourceStringDecoder.GetString(1884997828)), Decimal)
                        Me._TotalPagosAnticipo = CType(.Item(ResourceStringDecoder.GetString(1884951644)), Byte)
                        Me._TiempoCobertura = CType(.Item(ResourceStringDecoder.GetString(1884971604)), Byte)
                        Me._MetodoPago = .Item(ResourceStringDecoder.GetString(1885004034))
                    End With
                End If
            End Using

            Using Tabla As DataTable = Me._Conexion.Consultar(ResourceStringDecoder.GetString(1885003836) & CStr(Value), True)
                ' Each row's number column picks a 1-based slot, so numbers 1 to 7 fit the arrays.
                ' Slots not present in the new rows keep values from an earlier selection.
                For Each X In Tabla.Rows
                    Me.Serie(CByte(X.Item(ResourceStringDecoder.GetString(1884950365))) - 1) = CType(X.Item(ResourceStringDecoder.GetString(1884949251)), dcTipoObjeto)
                    Me.Serie2(CByte(X.Item(ResourceStringDecoder.GetString(1884950365))) - 1) = CType(X.Item(ResourceStringDecoder.GetString(1884948583)), String)
                    Me.Serie3(CByte(X.Item(ResourceStringDecoder.GetString(1884950365))) - 1) = CType(X.Item(ResourceStringDecoder.GetString(1884957588)), Int64)
                Next
            End Using

            ' A zero type becomes 2 and a zero credit type becomes 1. The Valor functions then
            ' calculate instead of returning the price unchanged, and they use the single-payment
            ' interest branch.
            If Me._TipoFormaPago = 0 Then
                Me._TipoFormaPago = 2
            End If
            If Me._TipoCredito = 0 Then
                Me._TipoCredito = 1
            End If
            Me.Size = Me.ContainerPanel.PreferredSize
        End Set
    End Property

    ''' <summary>
    ''' False makes the field read-only and hides the button. True only removes read-only; the
    ''' button reappears in AlEntrar on the next Enter.
    ''' </summary>
    Public Sub MostrarGuardar(ByVal Valor As Boolean)
        AppUtilities.SetControlReadOnly(Me.MainTextBox, Not Valor)
        If Not Valor Then Me.SelectButton.Visible = False
    End Sub

    Private Sub ocxFormaPago_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Enter
        Me.AlEntrar()
    End Sub

    Private Sub AlEntrar()
        If Me._Valido = False Then Exit Sub
        ' The selector button is shown only when the field can be edited.
        Me.SelectButton.Visible = Not Me.MainTextBox.ReadOnly
        Me.Size = Me.ContainerPanel.PreferredSize
        Me.MainTextBox.BackColor = Color.White
        AppUtilities.StartFocusTimer(Me.MainTextBox, False)
    End Sub

    Private Sub ocxFormaPago_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Leave
        Me.AlSalir()
    End Sub

    Private Sub AlSalir()
        Me.SelectButton.Visible = False
        Me.Size = Me.ContainerPanel.PreferredSize
        ' An empty, editable field is painted with the required-field colour when focus leaves.
        If CLng(Me.MainTextBox.Tag) = 0 And Me.MainTextBox.ReadOnly = False Then
            Me.MainTextBox.BackColor = AppUtilities.Colors.CampoRequerido(False)
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' 256 and 260 are the Win32 WM_KEYDOWN and WM_SYSKEYDOWN messages, so only key presses are
        ' handled here.
        If msg.Msg = 256 Or msg.Msg = 260 Then
            Select Case keyData
                Case Keys.Enter
                    ' When read-only, a key string is sent onward. AbrirSeleccion still runs but
                    ' exits at once, and the Enter is consumed either way.
                    If Me.MainTextBox.ReadOnly Then
                        SendKeys.Send(ResourceStringDecoder.GetString(1884988682))
                    End If
                    Me.AbrirSeleccion(True)
                    Return True
                Case Keys.Tab
                    ' With nothing selected, Tab opens the selector and is swallowed so focus
                    ' stays. With a selection, Tab moves on normally.
                    If CLng(Me.MainTextBox.Tag) = 0 Then
                        Me.AbrirSeleccion(True)
                        Return True
                    End If
                ' Shift+Tab is matched on its own so that reverse tabbing never opens the
                ' selector.
                Case Keys.Tab Or Keys.Shift
                Case Keys.F3
                    ' F3 opens the selector but is not consumed, so the key still reaches the base
                    ' handler.
                    Me.AbrirSeleccion(False)
            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub MainTextBox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MainTextBox.GotFocus
        If Me.MainTextBox.ReadOnly Then Exit Sub
        Me.MainTextBox.SelectAll()
    End Sub
#Region "Contrato de Compra"

    Public ReadOnly Property TipoFormaPago() As Byte
        Get
            If Me._Valido = False Then Return 0
            Return Me._TipoFormaPago
        End Get
    End Property

    Public ReadOnly Property TipoCredito() As Byte
        Get
            If Me._Valido = False Then Return 0
            Return Me._TipoCredito
        End Get
    End Property

    Public ReadOnly Property TipoTiempoUnPago() As Byte
        Get
            If Me._Valido = False Then Return 0
            Return Me._TipoTiempoUnPago
        End Get
    End Property

    Public ReadOnly Property TiempoPagoRenta() As Byte
        Get
            If Me._Valido = False Then Return 0
            Return Me._TiempoPagoRenta
        End Get
    End Property

    Public ReadOnly Property TiempoDePago() As Byte
        Get
            If Me._Valido = False Then Return 0
            Return Me._TiempoDePago
        End Get
    End Property

    ''' <summary>
    ''' For example, a stored 5 is returned as 0.05.
    ''' </summary>
    Public ReadOnly Property InteresUnPago() As Decimal
        Get
            If Me._Valido = False Then Return 0
            Return Me._InteresUnPago / 100
        End Get
    End Property

    ''' <summary>
    ''' Takes a fraction and stores a whole percentage: 0.2 becomes 20, which Anticipo and
    ''' ValorAnticipo divide back.
    ''' </summary>
    Public Sub ModificarPorcentajeAnticipo(ByVal Valor As Decimal)
        Me._Anticipo = Valor * 100
    End Sub

    Public ReadOnly Property Anticipo() As Decimal
        Get
            If Me._Valido = False Then Return 0
            Return Me._Anticipo / 100
        End Get
    End Property

    Public ReadOnly Property TotalParcialidades() As Integer
        Get
            If Me._Valido = False Then Return 0
            Return Me._TotalParcialidades
        End Get
    End Property

    Public ReadOnly Property TipoPeriodo() As grTipoPeriodo
        Get
            ' Returning Nothing for an enum yields its zero value.
            If Me._Valido = False Then Return Nothing
            Return Me._TipoPeriodo
        End Get
    End Property

    Public ReadOnly Property TipoInteres() As Byte
        Get
            If Me._Valido = False Then Return 0
            Return Me._TipoInteres
        End Get
    End Property

    Public ReadOnly Property ValorPeriodo() As Byte
        Get
            If Me._Valido = False Then Return 0
            Return Me._ValorPeriodo
        End Get
    End Property

    Public ReadOnly Property PorcentajeInteresPeriodo() As Decimal
        Get
            If Me._Valido = False Then Return 0
            Return Me._PorcentajeInteresPeriodo / 100
        End Get
    End Property

    Public ReadOnly Property FactorInteres() As Decimal
        Get
            If Me._Valido = False Then Return Nothing
            Return Me._FactorInteres
        End Get
    End Property

    Public ReadOnly Property InteresTotal() As Decimal
        Get
            If Me._Valido = False Then Return Nothing
            Return Me._InteresTotal
        End Get
    End Property

    ''' <summary>
    ''' The enum value minus one indexes the slot filled by the setter. A slot never loaded holds
    ''' the enum's zero value.
    ''' </summary>
    Default Public ReadOnly Property TipoDocumento(ByVal DocumentoAplicado As dcDocumentoAplicadoFormaPago) As dcTipoObjeto
        Get
            If Me._Valido = False Then Return Nothing
            Return Me.Serie(CByte(DocumentoAplicado) - 1)
        End Get
    End Property

    Public ReadOnly Property SerieDocumento(ByVal DocumentoAplicado As dcDocumentoAplicadoFormaPago) As String
        Get
            If Me._Valido = False Then Return String.Empty
            If Me.Serie2(CByte(DocumentoAplicado) - 1) Is Nothing Then Return String.Empty
            ' A series containing either of two fixed markers is reported as empty, just like a
            ' slot never loaded.
            If Me.Serie2(CByte(DocumentoAplicado) - 1).Contains(ResourceStringDecoder.GetString(1884970578)) Or Me.Serie2(CByte(DocumentoAplicado) - 1).Contains(ResourceStringDecoder.GetString(1884951402)) Then Return String.Empty
            Return Me.Serie2(CByte(DocumentoAplicado) - 1)
        End Get
    End Property

    Public ReadOnly Property IndiceConcepto(ByVal DocumentoAplicado As dcDocumentoAplicadoFormaPago) As Long
        Get
            ' Nothing becomes 0 for a Long.
            If Me._Valido = False Then Return Nothing
            Return Me.Serie3(CByte(DocumentoAplicado) - 1)
        End Get
    End Property

    Public ReadOnly Property FacturaPorPago() As Boolean
        Get
            If Me._Valido = False Then Return False
            ' Only a stored 1 counts as True. Any other value gives False.
            Return Me._FacturaPorPago = 1
        End Get
    End Property

    Public ReadOnly Property PagoAnticipado() As Boolean
        Get
            If Me._Valido = False Then Return False
            Return Me._PagoAnticipado = 1
        End Get
    End Property

    Public ReadOnly Property IncluirUltimoPago() As Boolean
        Get
            If Me._Valido = False Then Return False
            Return Me._IncluirUltimoPago = 1
        End Get
    End Property

    Public ReadOnly Property TotalPagosAnticipo() As Integer
        Get
            If Me._Valido = False Then Return 0
            Return Me._TotalPagosAnticipo
        End Get
    End Property

    Public ReadOnly Property TiempoCoberturaMeses() As Integer
        Get
            If Me._Valido = False Then Return 0
            Return Me._TiempoCobertura
        End Get
    End Property

    ''' <summary>
    ''' Index must be 0 or 1. The value is returned as a fraction.
    ''' </summary>
    Public ReadOnly Property Interes(ByVal Index As Integer) As Decimal
        Get
            If Me._Valido = False Then Return Nothing
            Return Me._Interes(Index) / 100
        End Get
    End Property

    Public ReadOnly Property DiasInteres(ByVal Index As Integer) As Integer
        Get
            If Me._Valido = False Then Return Nothing
            Return Me._DiasInteres(Index)
        End Get
    End Property

    ''' <summary>
    ''' Returns 0 with no method or with type 1. Otherwise it is price times percent, rounded to six
    ''' places, e.g. 1000 at 20 gives 200.
    ''' </summary>
    Public Function ValorAnticipo(ByVal Precio As Decimal) As Decimal
        If Me.IndiceFormaPago = 0 Then Return 0
        If Me._TipoFormaPago = 1 Then Return 0
        Return Decimal.Round(Precio * (Me._Anticipo / 100), 6)
    End Function

    Public Function ValorComision(ByVal Precio As Decimal) As Decimal
        If Me.IndiceFormaPago = 0 Then Return 0
        If Me._TipoFormaPago = 1 Then Return 0
        ' Credit type 1 gives 0, types 2 and 3 apply the percentage (1000 at 3 gives 30), and any
        ' other type leaves the Select and returns the default 0.
        Select Case Me._TipoCredito
            Case 1
                Return 0
            Case 2, 3
                Return Decimal.Round(Precio * (Me._PorcentajeComision / 100), 6)
        End Select
    End Function

    ''' <summary>
    ''' With no method or with type 1, the full price is returned as one payment. Credit type 1 adds
    ''' single-payment interest: 1000 at 5 gives 1050.
    ''' </summary>
    Public Function ValorParcialidad(ByVal Precio As Decimal, ByVal NoInteres As Decimal) As Decimal
        If Me.IndiceFormaPago = 0 Then Return Precio
        If Me._TipoFormaPago = 1 Then Return Precio
        Dim ParteConInteres As Decimal
        Dim ParteSinInteres As Decimal
        Dim SaldoFinanciar As Decimal
        Select Case Me._TipoCredito
            Case 1
                Return Precio * (1 + (Me._InteresUnPago / 100))
            Case 2, 3
                ' The amount to finance excludes the down payment. NoInteres is taken out of the
                ' interest-bearing part, floored at 0, and spread evenly over the instalments. A
                ' _TotalParcialidades of 0 makes the Decimal division throw DivideByZeroException.
                SaldoFinanciar = Me.ValorSaldoFinanciar(Precio)
                ParteConInteres = SaldoFinanciar - NoInteres
                If ParteConInteres < 0 Then ParteConInteres = 0
                ParteSinInteres = NoInteres / Me._TotalParcialidades
                ' Type 1 has no interest. Type 2 uses an amortised payment at the period rate,
                ' type 3 flat total interest, and type 4 a stored factor. Any other value returns
                ' 0. Example for type 3: price 1000, 20 percent down gives 800, NoInteres 200
                ' leaves 600, with 4 instalments and 10 percent: 600*1.1/4=165 plus 50 gives 215.
                Select Case Me._TipoInteres
                    Case 1
                        Return SaldoFinanciar / Me._TotalParcialidades
                    Case 2
                        Return AppUtilities.CalculateMonthlyPayment(ParteConInteres, Me._TotalParcialidades, Me._PorcentajeInteresPeriodo / 100) + ParteSinInteres
                    Case 3
                        Dim X As Decimal
                        X = (ParteConInteres * (1 + (Me._InteresTotal / 100))) / Me._TotalParcialidades
                        Return X + ParteSinInteres
                    Case 4
                        Dim X As Decimal
                        X = ParteConInteres * Me._FactorInteres
                        Return X + ParteSinInteres
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Price minus down payment, for example 1000 minus 200 gives 800.
    ''' </summary>
    Public Function ValorSaldoFinanciar(ByVal Precio As Decimal) As Decimal
        Return Decimal.Round(Precio - Me.ValorAnticipo(Precio), 6)
    End Function

    ''' <summary>
    ''' Interest is the financed total minus the amount to finance, never below 0. With the example
    ''' above, 860 minus 800 gives 60.
    ''' </summary>
    Public Function ValorIntereses(ByVal Precio As Decimal, ByVal NoInteres As Decimal) As Decimal
        Dim Tx As Decimal
        Tx = Me.ValorFinanciadoConIntereses(Precio, NoInteres) - Me.ValorSaldoFinanciar(Precio)
        If Tx < 0 Then Tx = 0
        Return Tx
    End Function

    ''' <summary>
    ''' Instalment times instalment count, rounded to six places: 215*4 gives 860.
    ''' </summary>
    Public Function ValorFinanciadoConIntereses(ByVal Precio As Decimal, ByVal NoInteres As Decimal) As Decimal
        Return Decimal.Round(Me.ValorParcialidad(Precio, NoInteres) * Me._TotalParcialidades, 6)
    End Function

    Private Sub ocxFormaPago_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        ' The control always takes its panel's preferred size, so a resize by the host is undone.
        Me.Size = Me.ContainerPanel.PreferredSize
    End Sub

    Public Property LeyendaFormaPago() As String
        Get
            If Me._Valido = False Then Return String.Empty
            Return Me._Leyenda
        End Get
        Set(ByVal Value As String)
            If Me._Valido = False Then Exit Property
            ' An empty value is ignored and keeps the loaded legend. Nothing throws
            ' NullReferenceException at Length.
            If Value.Length = 0 Then Exit Property
            Me._Leyenda = Value
            Me.MainTextBox.Text = Value
        End Set
    End Property

    Public ReadOnly Property CodigoComision() As String
        Get
            If Me._Valido = False Then Return String.Empty
            Return Me._CodigoComision
        End Get
    End Property

    Public ReadOnly Property CodigoInteres() As String
        Get
            If Me._Valido = False Then Return String.Empty
            Return Me._CodigoInteres
        End Get
    End Property

    Public ReadOnly Property PorcentajeComision() As Decimal
        Get
            If Me._Valido = False Then Return 0
            Return Me._PorcentajeComision / 100
        End Get
    End Property

    Public ReadOnly Property VerificarAcceso(ByVal IndicesGrupoTrabajo As Collection) As Boolean
        Get
            ' Checks the currently selected index against the given groups and does not test
            ' _Valido.
            Return Me._Conexion.VerificarPermiso(IndicesGrupoTrabajo, CLng(Me.MainTextBox.Tag), dcTipoObjeto.FormaPago, tsSeccion.GrupoTrabajoAccesoFormaPago)
        End Get
    End Property

    ''' <summary>
    ''' Must be set to a nonzero value before selection for customer or supplier types.
    ''' </summary>
    Public Property IndiceCliente() As Long
        Get
            Return Me._IndiceCliente
        End Get
        Set(ByVal Value As Long)
            Me._IndiceCliente = Value
        End Set
    End Property

    Public ReadOnly Property MetodoPago() As String
        Get
            Return Me._MetodoPago
        End Get
    End Property

    Public Sub ConvertirPagoContado()
        ' Replaces the loaded method code with a fixed value until the next IndiceFormaPago load
        ' overwrites it.
        Me._MetodoPago = ResourceStringDecoder.GetString(1884949238)
    End Sub

    Public Sub DarFoco()
        AppUtilities.StartFocusTimer(Me.MainTextBox, False)
    End Sub
#End Region
End Class
