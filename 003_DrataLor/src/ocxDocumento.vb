''' <summary>
''' A user control that lets the user type or pick a client, supplier or accessory code, and keeps
''' the chosen record's nmIndice in txtDocumento.Tag. Iniciar must run first: it stores the
''' connection and filters, and runs the application check that sets IndiceAbierto. Until that check
''' passes, every property returns an empty value and the setter does nothing. Enter, Tab, F3 and
''' the button all go through prInhabilitarControles, which tries a direct lookup from the typed
''' text and otherwise opens frmSeleccionGeneral. Both routes end by assigning IndiceDocumento and
''' raising GeneralHabilitado and Modificado.
''' </summary>
Public Class ocxDocumento

#Region "Declaraciones"

    Event Modificado(ByVal sender As Object, ByVal AccionTeclado As Boolean)
    Event GeneralHabilitado(ByVal Valor As Boolean)

    ''' <summary>
    ''' Becomes True only when every check in ValidarAplicacion passes; it gates the properties, the
    ''' IndiceDocumento setter and prMostrarGuardar.
    ''' </summary>
    Private IndiceAbierto As Boolean = False

    Private mlngIndiceEmpresa As Long
    Private mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto

    ''' <summary>
    ''' The code typed by the user is split into mstrTextoInicial (letter prefix) and
    ''' mlngCodigoCliente (trailing number); the IndiceDocumento setter refills both from the found
    ''' row.
    ''' </summary>
    Private mstrCodigoIntroducido As String
    Private mlngCodigoCliente As Long
    Private mstrTextoInicial As String
    ''' <summary>
    ''' Starts as the value passed to Iniciar, is used as a filter in the lookup queries, and is
    ''' replaced by the found row's nmIndice each time IndiceDocumento is set.
    ''' </summary>
    Private mlngIndiceCliente As Long
    Private mTipoCliente As DrataLor.Estructuras.dcTipoObjeto

    Private mConexion As clsConexion

#End Region

#Region "Inicio"

    Public Sub New()

        ' Paint styles are set before InitializeComponent so the child controls are created on a
        ' double-buffered, user-painted surface.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or System.Windows.Forms.ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The connection is stored before anything else because the IndiceDocumento setter and the
    ''' lookups read it; the company, client index and object type become the filters in every
    ''' query.
    ''' </summary>
    Public Sub Iniciar(ByVal mConexion As clsConexion, ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mTipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal intIndiceCliente As Long)

        'Se guardan en variables locales
        Me.mConexion = mConexion

        ValidarAplicacion(mAplicacion)

        mlngIndiceEmpresa = mEmpresa
        mlngIndiceCliente = intIndiceCliente
        Me.mTipoObjeto = mTipoObjeto

        'Se cargan los formatos
        txtDocumento.BackColor = Color.White
        lblTexto.BackColor = Color.Transparent

        'Se aplican las propiedades visuales actualizadas
        UiHelpers.ResetControl(Me)

    End Sub

    Private Sub ValidarAplicacion(ByVal mAplicacion As Object)

        Dim X As Microsoft.VisualBasic.ApplicationServices.AssemblyInfo 'Se utiliza el ensamblado de visual basic
        ' With late binding, mAplicacion must be an AssemblyInfo at run time or this assignment
        ' throws an invalid cast exception.
        X = mAplicacion
        If (Not (X.AssemblyName = "Coexiste.Captura.Servicio" Or X.AssemblyName = "Coexiste.Captura" Or _
                 X.AssemblyName = "Coexiste.CapturaCombos" Or X.AssemblyName = "Coexiste.Configuracion" Or _
                 X.AssemblyName = "Coexiste.Configuracion.Relaciones")) Then
            ErrorDeVersion(38)
            Exit Sub
        End If

        If Not (X.Version.Major = 4 Or X.Version.Minor = 0) Then
            ErrorDeVersion(39)
            Exit Sub
        End If

        If X.CompanyName <> "JalraRa" Then
            ErrorDeVersion(40)
            Exit Sub
        End If

        If X.Trademark <> "COEXISTE© Business Software" Then
            ErrorDeVersion(41)
            Exit Sub
        End If

        X = Nothing

        IndiceAbierto = True

    End Sub

    ''' <summary>
    ''' Shows the error number in a message box, then enters a loop that never ends, so the caller
    ''' never resumes and IndiceAbierto stays False.
    ''' </summary>
    Private Sub ErrorDeVersion(ByVal NumeroError As Long)
        Dim X As Long = NumeroError
        Dim Y As MsgBoxResult = MsgBox(CStr(X))

        Do Until 1 = 0
        Loop
    End Sub

    ''' <summary>
    ''' The button skips the typed-code lookup and goes straight to the selection dialog.
    ''' </summary>
    Private Sub cmdGuardar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdGuardar.Click

        prInhabilitarControles(False)

    End Sub

    ''' <summary>
    ''' When pValidarConsulta is True, it first looks for an exact match for the typed code; if none
    ''' is found, or validation is off, it opens the selection dialog. Nothing happens while the
    ''' text box is read-only.
    ''' </summary>
    Private Sub prInhabilitarControles(ByVal pValidarConsulta As Boolean)

        If txtDocumento.ReadOnly Then Exit Sub

        'Se verifica si se debe validar la consulta
        If pValidarConsulta Then

            'Se realiza la búsqueda
            txtDocumento.Text = txtDocumento.Text.Trim.ToUpper

            Dim mstrCadena As String = txtDocumento.Text
            Dim mintLen As Integer = Len(mstrCadena)

            Dim mintError As Byte = 0
            Dim i As Integer
            ' It scans from the right until the first non-digit; if every character is a digit, i
            ' ends at -1. Either way mintError becomes 1, so the split below always runs.
            For i = mintLen - 1 To 0 Step -1
                Dim mstrCaracter As String = mstrCadena.Substring(i, 1)

                If i = Len(mstrCadena) And Val(mstrCaracter) = 0 Then Exit For
                If Not Char.IsDigit(mstrCaracter, 0) Then mintError = 1 : Exit For
            Next
            If i < 0 Then mintError = 1

            If mintError = 1 Then

                ' Example: "ab 12" becomes "AB 12"; the scan stops at the space (i = 2), so the
                ' code is 12 and the prefix "AB " loses its space and becomes "AB". For "123", i =
                ' -1, giving code 123 and an empty prefix.
                mlngCodigoCliente = CLng(Val(mstrCadena.Substring(i + 1)))
                mstrTextoInicial = mstrCadena.Substring(0, i + 1).Replace(" ", String.Empty)

            End If

            ' Backslashes and single quotes are doubled before the prefix goes inside the LIKE
            ' pattern.
            Dim mstrTextoConsulta As String = Replace(Replace(mstrTextoInicial, "\", "\\"), "'", "''")

            Dim mEsclientes As DataTable = New DataTable

            'Se consultan los datos
            Select Case mTipoObjeto

                Case Estructuras.dcTipoObjeto.Cliente
                    mEsclientes = mConexion.Consultar("Select Cliente.* From Cliente WHERE Cliente.nmEmpresa = " & mlngIndiceEmpresa & ResourceStringDecoder.GetString(1884948619) & 204 & " and Cliente.dsCodigo like '%" & mstrTextoConsulta & "%' and Cliente.nuCodigo = " & mlngCodigoCliente & " and Cliente.nmIndice = " & IndiceCliente & " and Cliente.cdTipoRelacion = " & 2, True)

                Case Estructuras.dcTipoObjeto.Proveedor
                    mEsclientes = mConexion.Consultar("Select Cliente.* From Cliente WHERE Cliente.nmEmpresa = " & mlngIndiceEmpresa & ResourceStringDecoder.GetString(1884948619) & 303 & " and Cliente.dsCodigo like '%" & mstrTextoConsulta & "%' and Cliente.nuCodigo = " & mlngCodigoCliente & " and Cliente.nmIndice = " & IndiceCliente & " and Cliente.cdTipoRelacion = " & 3, True)

                Case Estructuras.dcTipoObjeto.Accesorio
                    mEsclientes = mConexion.Consultar("Select Accesorio.* From Accesorio WHERE Accesorio.nmEmpresa = " & mlngIndiceEmpresa & ResourceStringDecoder.GetString(1884948619) & 204 & " and Accesorio.dsCodigo like '%" & mstrTextoConsulta & "%' and Accesorio.nuCodigo = " & mlngCodigoCliente, True)

                ' Personal, and any other type, runs no query, so the table stays empty and the
                ' selection dialog opens.
                Case Estructuras.dcTipoObjeto.Personal
            End Select

            If mEsclientes.Rows.Count > 0 Then
                With mEsclientes.Rows(0)
                    ' The IndiceDocumento setter queries Cliente again by this nmIndice and
                    ' redraws the text and label; Modificado gets True to show the match came from
                    ' the keyboard.
                    IndiceDocumento = .Item("nmIndice")

                    RaiseEvent GeneralHabilitado(True)
                    RaiseEvent Modificado(Me, True)
                    Exit Sub
                End With
            End If
            mEsclientes.Dispose()
            mEsclientes = Nothing

        End If

        ' Tag is cleared before the dialog opens, so Cargar always receives 0 as the current
        ' selection and IndiceDocumento reads 0 until a choice is made.
        txtDocumento.Tag = 0
        Using mEsFrm As New frmSeleccionGeneral
            With mEsFrm
                AddHandler mEsFrm.Seleccionados, AddressOf SeleccionadosEventHandler

                Select Case mTipoObjeto
                    Case Estructuras.dcTipoObjeto.Cliente
                        .Cargar(Estructuras.tsgTipoSeleccion.Documento, mlngIndiceEmpresa, 0, CType(txtDocumento.Tag, Long), True, 0, "And " & "Cliente.nmIndice = " & IndiceCliente & " and Cliente.cdTipoRelacion = " & 2 & " And Cliente.cdTipoCliente = " & 204 & ResourceStringDecoder.GetString(1884949069) & 203 & ResourceStringDecoder.GetString(1885010315), 0, String.Empty, String.Empty, Nothing, False, Nothing)
                    Case Estructuras.dcTipoObjeto.Proveedor
                        .Cargar(Estructuras.tsgTipoSeleccion.Documento, mlngIndiceEmpresa, 0, CType(txtDocumento.Tag, Long), True, 0, "And " & "Cliente.nmIndice = " & IndiceCliente & " and Cliente.cdTipoRelacion = " & 3 & " And Cliente.cdTipoCliente = " & 303 & ResourceStringDecoder.GetString(1885010315), 0, String.Empty, String.Empty, Nothing, False, Nothing)
                    Case Estructuras.dcTipoObjeto.Accesorio
                        .Cargar(Estructuras.tsgTipoSeleccion.Accesorio, mlngIndiceEmpresa, 0, CType(txtDocumento.Tag, Long), True, 0, "And " & "Accesorio.cdTipoCliente = " & 204 & ResourceStringDecoder.GetString(1884949069) & 203 & ResourceStringDecoder.GetString(1884953069), 0, String.Empty, String.Empty, Nothing, False, Nothing)
                End Select

                AppUtilities.CenterFormOver(Me.FindForm, mEsFrm)
                ' The dialog is shown modeless; the loop below pumps messages every 10 ms until it
                ' closes. GeneralHabilitado(False) lets the host disable itself meanwhile.
                .Show(Me.FindForm)
                RaiseEvent GeneralHabilitado(False)

                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(10)
                Loop

                RaiseEvent GeneralHabilitado(True)
                ' The handler is removed before the Using block disposes the form.
                RemoveHandler mEsFrm.Seleccionados, AddressOf SeleccionadosEventHandler
            End With
        End Using

    End Sub

    Private Sub SeleccionadosEventHandler(ByVal pCodigoInterno As Long, ByVal pcdTipoSeleccion As Integer, ByVal pEsclientes As Collection, ByRef pCancelar As Boolean)

        ' Only the first selected item counts; Collection indexes start at 1.
        If pEsclientes.Count = 0 Then Exit Sub

        With CType(pEsclientes.Item(1), DrataLor.Estructuras.celValores)
            IndiceDocumento = .Indice
        End With

        RaiseEvent GeneralHabilitado(True)
        ' False marks a selection made from the dialog rather than typed.
        RaiseEvent Modificado(Me, False)

    End Sub

#End Region

#Region "Propiedades"

    ''' <summary>
    ''' Tag holds the chosen nmIndice. Setting it queries Cliente by that index: a match fills the
    ''' prefix, number, owner index and type and shows prefix plus number; no match clears Tag, text
    ''' and label. Both paths resize to the panel's preferred size.
    ''' </summary>
    Public Property IndiceDocumento() As Long

        Get
            If Not IndiceAbierto Then Return 0

            Return CType(txtDocumento.Tag, Long)
        End Get
        Set(ByVal value As Long)
            If Not IndiceAbierto Then Exit Property

            Using pMyTable As DataTable = mConexion.Consultar("Select * From Cliente WHERE Cliente.nmIndice = " & value, True)
                If pMyTable.Rows.Count > 0 Then
                    txtDocumento.Tag = value
                    With pMyTable.Rows(0)
                        mstrTextoInicial = .Item("dsCodigo")

                        mlngCodigoCliente = .Item("nuCodigo")
                        mlngIndiceCliente = .Item("nmIndice")
                        mTipoCliente = CType(.Item("cdTipoCliente"), Estructuras.dcTipoObjeto)

                        lblTexto.Text = DataQueries.FormatLongMessage(mTipoCliente)
                        txtDocumento.Text = mstrTextoInicial & mlngCodigoCliente

                        Me.Size = pnlBase.PreferredSize
                    End With
                Else
                    txtDocumento.Tag = 0
                    txtDocumento.Text = String.Empty
                    lblTexto.Text = String.Empty

                    Me.Size = pnlBase.PreferredSize
                End If
            End Using
        End Set

    End Property

    ''' <summary>
    ''' False makes the text box read-only and hides the button; True only makes the text box
    ''' editable, since the button appears on Enter.
    ''' </summary>
    Public Sub MostrarGuardar(ByVal Valor As Boolean)

        'Se hace visible o invisible el botón
        AppUtilities.SetControlReadOnly(txtDocumento, Not Valor)
        If Not Valor Then cmdGuardar.Visible = False

    End Sub

    Private Sub ocxDocumento_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

        'Se hace visible el botón guardar
        prMostrarGuardar()

    End Sub

    Private Sub prMostrarGuardar()
        If Not IndiceAbierto Then Exit Sub

        'Se hace visible o invisible el botón
        cmdGuardar.Visible = Not txtDocumento.ReadOnly
        ' The label sits at 114 when the button shows, and moves to the button's position when it
        ' is hidden.
        lblTexto.Left = IIf(Not txtDocumento.ReadOnly, 114, cmdGuardar.Left)

        Me.Size = pnlBase.PreferredSize

        txtDocumento.BackColor = Color.White
        AppUtilities.StartFocusTimer(txtDocumento, False)
    End Sub

    Private Sub ocxDocumento_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave

        'Se ocultan el texto y el botón
        prOcultarGuardar()

    End Sub

    Private Sub prOcultarGuardar()
        ' On leaving with no selection (a Tag of Nothing also converts to 0), the text box takes
        ' the required-field color.
        If CLng(txtDocumento.Tag) = 0 Then txtDocumento.BackColor = AppUtilities.Colors.CampoRequerido(False)
        cmdGuardar.Visible = False
        lblTexto.Left = cmdGuardar.Left

        Me.Size = pnlBase.PreferredSize

    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Only key-down messages (WM_KEYDOWN, WM_SYSKEYDOWN) are handled, so each key press
        ' triggers one lookup.
        If (msg.Msg = &H100 Or msg.Msg = &H104) Then
            Select Case keyData
                Case Keys.Enter
                    prInhabilitarControles(True)
                    Return True

                Case Keys.Tab
                    ' Tab is taken only while nothing is selected, forcing a lookup; otherwise
                    ' normal tab navigation continues.
                    If CLng(txtDocumento.Tag) = 0 Then prInhabilitarControles(True) : Return True

                Case Keys.F3
                    ' F3 opens the dialog directly but is not consumed, so base key processing
                    ' still runs.
                    prInhabilitarControles(False)

            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    Private Sub txtDocumento_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDocumento.GotFocus

        If txtDocumento.ReadOnly Then Exit Sub

        'Se selecciona todo el contenido del código del cliente
        txtDocumento.SelectAll()

    End Sub

    Public ReadOnly Property CodigoDocumento() As String

        Get
            If Not IndiceAbierto Then Return String.Empty

            Return txtDocumento.Text.Trim.ToUpper
        End Get

    End Property

    Public ReadOnly Property IndiceCliente() As Long

        Get
            If Not IndiceAbierto Then Return 0

            Return mlngIndiceCliente
        End Get

    End Property

    Public ReadOnly Property TipoDocumento() As DrataLor.Estructuras.dcTipoObjeto

        Get
            ' Nothing gives the enum's zero value before the check passes.
            If Not IndiceAbierto Then Return Nothing

            Return mTipoCliente
        End Get

    End Property

#End Region

    ''' <summary>
    ''' Any resize is reset to the panel's preferred size, so the control's size always follows its
    ''' content.
    ''' </summary>
    Private Sub pnlBase_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize

        Me.Size = pnlBase.PreferredSize

    End Sub

    Public Sub DarFoco()
        AppUtilities.StartFocusTimer(txtDocumento, False)
    End Sub

End Class
