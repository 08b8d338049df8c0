' A Windows Forms user control for picking a sales, service, collection or shipping
' representative. It can look one up by typed code or choose one from a selection list. Iniciar
' must run first: it stores the connection, company and representative kind, and runs the assembly
' check that sets mCorrecto. The chosen representative's VendID lives in txtClave.Tag, where 0
' means none. Buscar, the list callback and the IndicePersonal setter all write that Tag together
' with the code text and the name label, then resize the control to pnlContenedor's preferred
' size. The Modificado and GeneralHabilitado events tell the host form about changes and about the
' list being open.
Option Explicit On
Public Class ocxPersonal

    ''' <summary>
    ''' Starts False and becomes True only when VerificarVersion passes every check. Until then
    ''' IndicePersonal and CodigoPersonal return 0 or empty, and GotFocus_ does nothing.
    ''' </summary>
    Dim mCorrecto As Boolean = False
    ''' <summary>
    ''' Company id used as the VendCia filter in the code lookup and passed to the selection list.
    ''' </summary>
    Private mEmpresa As Long
    Private mTipoPersona As Estructuras.dcTipoObjeto
    Private mConexion As clsConexion
    ''' <summary>
    ''' When True, the selection list gets an extra first row with index -2 that clears the
    ''' selection.
    ''' </summary>
    Private mNinguno As Boolean = False

    Public Event Modificado(ByVal sender As Object, ByVal AccionTeclado As Boolean)
    Public Event GeneralHabilitado(ByVal Valor As Boolean)

    Public Sub New()
        MyBase.New()

        ' Turns on double buffering and user painting before the designer builds the child
        ' controls.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        UpdateStyles()

        'Esta llamada es exigida por el Diseñador de Windows Forms.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The parameters share names with the fields, so Me. is what tells the stored fields apart
    ''' from the arguments. cmdSeleccionar starts hidden and is shown only when the control gets
    ''' focus while editable.
    ''' </summary>
    Public Sub Iniciar(ByVal mConexion As clsConexion, ByVal mAplicacion As Object, ByVal mEmpresa As Long, ByVal mTipoPersona As Estructuras.dcTipoObjeto, ByVal mMostrarNombre As Boolean, Optional ByVal mNinguno As Boolean = False)
        Me.mConexion = mConexion
        Me.VerificarVersion(mAplicacion)
        Me.mEmpresa = mEmpresa
        Me.mNinguno = mNinguno
        Me.lblPersonal.Visible = mMostrarNombre
        Me.mTipoPersona = mTipoPersona
        Me.txtClave.BackColor = Color.White
        Me.lblPersonal.BackColor = Color.Transparent
        Me.cmdSeleccionar.Visible = False
        UiHelpers.ResetControl(Me)
    End Sub
    Private Sub VerificarVersion(ByVal mAplicacion As Object)
        ' The argument is cast directly, so a caller must pass an AssemblyInfo object. Anything
        ' else throws here.
        With DirectCast(mAplicacion, Microsoft.VisualBasic.ApplicationServices.AssemblyInfo)
            If Not (.AssemblyName = "DrataLor.exe") And Not (.AssemblyName = "Clave.exe") And Not (.AssemblyName = "Clave_Desarrollo.exe") And Not (.AssemblyName = "Clave_Entrenamiento.exe") And Not (.AssemblyName = "ClaveHR.dll") Then
                BloquearMensaje(58)
                Exit Sub
            ElseIf Not (.Version.Major = 4) And Not (.Version.Minor = 0) Then
                BloquearMensaje(59)
                Exit Sub
            ElseIf Not (.CompanyName = "DISTRIBUIDORA MODELO") Then
                BloquearMensaje(60)
                Exit Sub
            ElseIf Not (.Trademark = ".") Then
                BloquearMensaje(61)
                Exit Sub
            End If
        End With
        mCorrecto = True
    End Sub
    ''' <summary>
    ''' Shows the number as a message and then loops without end. The caller never returns, so
    ''' mCorrecto stays False.
    ''' </summary>
    Private Sub BloquearMensaje(ByVal mMensaje As Long)
        MsgBox(CStr(mMensaje))
        Do
        Loop
    End Sub

    Private Sub cmdSeleccionar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeleccionar.Click
        Me.Buscar(False)
    End Sub
    ''' <summary>
    ''' Opens the list directly without a code lookup. Because Buscar waits until the list closes,
    ''' the Tag read afterwards already holds the pick, and a nonzero Tag means True. On a read-only
    ''' control it just reports the current Tag.
    ''' </summary>
    Public Function SeleccionarPersonal() As Boolean
        Me.Buscar(False)
        If CLng(Me.txtClave.Tag) <> 0 Then Return True
        Return False
    End Function
    ''' <summary>
    ''' With Buscar True, it first tries an exact lookup of the typed code and stops on a hit.
    ''' Otherwise it falls through to the selection list. With False it goes straight to the list.
    ''' </summary>
    Private Sub Buscar(ByVal Buscar As Boolean)
        If Me.txtClave.ReadOnly = True Then
            Exit Sub
        End If
        If Buscar = True Then
            Me.txtClave.Text = Me.txtClave.Text.Trim.ToUpper
            Dim mRow As DataRow
            Dim mTabla As DataTable = Nothing
            ' The code is escaped and quoted before being concatenated into the SQL text.
            Dim mCodigo As String = "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.txtClave.Text) & "'"

            ' Each representative kind maps to one vendtype value: sales 1, service 2, collection
            ' 4, shipping 0.
            Select Case Me.mTipoPersona
                Case Estructuras.dcTipoObjeto.RepresentanteVentas
                    mTabla = mConexion.Consultar("SELECT VendID, VendName FROM Vendor  WHERE VendCia = " & Me.mEmpresa & " AND vendcode = " & mCodigo & " AND vendtype = 1;", True)
                Case Estructuras.dcTipoObjeto.RepresentanteServicio
                    mTabla = mConexion.Consultar("SELECT VendID, VendName FROM Vendor  WHERE VendCia = " & Me.mEmpresa & " AND vendcode = " & mCodigo & " AND vendtype = 2;", True)
                Case Estructuras.dcTipoObjeto.RepresentanteCobranza
                    mTabla = mConexion.Consultar("SELECT VendID, VendName FROM Vendor  WHERE VendCia = " & Me.mEmpresa & " AND vendcode = " & mCodigo & " AND vendtype = 4;", True)
                Case Estructuras.dcTipoObjeto.RepresentanteEmbarques
                    mTabla = mConexion.Consultar("SELECT VendID, VendName FROM Vendor  WHERE VendCia = " & Me.mEmpresa & " AND vendcode = " & mCodigo & " AND vendtype = 0;", True)
            End Select

            ' Only the first matching row is used. Modificado gets AccionTeclado = True because
            ' this path runs from a key press.
            If mTabla.Rows.Count > 0 Then
                mRow = mTabla.Rows(0)
                Me.txtClave.Tag = CLng(mRow("VendID"))
                Me.lblPersonal.Text = SecurityProbe.DecodeText(CStr(mRow("VendName")))
                Me.Size = Me.pnlContenedor.PreferredSize
                RaiseEvent Modificado(Me, Buscar)
                Exit Sub
            Else
                mTabla.Dispose()
                mTabla = Nothing
            End If

        End If
        ' After a failed code lookup it is cleared before the list opens, so the list gets 0 as the
        ' current selection. If the list closes with no pick it stays 0, while the typed text and
        ' name are kept. Opened directly, the list gets the current selection.
        If Buscar Then Me.txtClave.Tag = 0

        Dim mFormulario As New frmSeleccionGeneral
        Using (mFormulario)
            With mFormulario
                If Me.mNinguno Then
                    ' The -2 index is what lstElementos_Seleccionados treats as the clear choice.
                    .lstElementos.Items.Add(New Estructuras.celValores(-2, AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884970971), ResourceStringDecoder.GetString(1884964851), 40, String.Empty), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                End If
                Select Case Me.mTipoPersona
                    Case Estructuras.dcTipoObjeto.RepresentanteVentas
                        ' The current Tag is passed so the list can start on the present
                        ' selection. The kinds differ only in the string argument.
                        .Cargar(Estructuras.tsgTipoSeleccion.VendedoresPermitidos, Me.mEmpresa, 0, CLng(Me.txtClave.Tag), True, 0, "Representantes", 0, AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884992537), ResourceStringDecoder.GetString(1884992537), CInt(Me.mTipoPersona), String.Empty), String.Empty, Nothing, False, Nothing)
                    Case Estructuras.dcTipoObjeto.RepresentanteServicio
                        .Cargar(Estructuras.tsgTipoSeleccion.VendedoresPermitidos, Me.mEmpresa, 0, CLng(Me.txtClave.Tag), True, 0, "ReprCX", 0, AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884992537), ResourceStringDecoder.GetString(1884992537), CInt(Me.mTipoPersona), String.Empty), String.Empty, Nothing, False, Nothing)
                    Case Estructuras.dcTipoObjeto.RepresentanteCobranza
                        .Cargar(Estructuras.tsgTipoSeleccion.VendedoresPermitidos, Me.mEmpresa, 0, CLng(Me.txtClave.Tag), True, 0, "ReprCob", 0, AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884992537), ResourceStringDecoder.GetString(1884992537), CInt(Me.mTipoPersona), String.Empty), String.Empty, Nothing, False, Nothing)
                    Case Estructuras.dcTipoObjeto.RepresentanteEmbarques
                        .Cargar(Estructuras.tsgTipoSeleccion.VendedoresPermitidos, Me.mEmpresa, 0, CLng(Me.txtClave.Tag), True, 0, "ReprEmb", 0, AppUtilities.GetMessage(ResourceStringDecoder.GetString(1884992537), ResourceStringDecoder.GetString(1884992537), CInt(Me.mTipoPersona), String.Empty), String.Empty, Nothing, False, Nothing)
                End Select

                ' The handler is attached only while the form is open and removed after the wait
                ' loop, so the form's callback cannot reach this control after disposal.
                AddHandler mFormulario.Seleccionados, AddressOf Me.lstElementos_Seleccionados
                AppUtilities.CenterFormOver(Me.FindForm, mFormulario)
                ' The form is shown modeless, owned by the host form. The loop below pumps
                ' messages every 10 ms until Abierto turns False, so the selection callback can
                ' run while this method waits. GeneralHabilitado(False) lets the host lock itself
                ' meanwhile.
                .Show(Me.FindForm)
                RaiseEvent GeneralHabilitado(False)

                Do While .Abierto
                    Application.DoEvents()
                    Threading.Thread.Sleep(10)
                Loop

                RaiseEvent GeneralHabilitado(True)
                RemoveHandler mFormulario.Seleccionados, AddressOf Me.lstElementos_Seleccionados
                If CLng(Me.txtClave.Tag) = 0 Then
                    AppUtilities.StartFocusTimer(Me.txtClave, False)
                End If
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Only the first element of the 1-based Collection is read, and an empty collection changes
    ''' nothing. Columns 1 and 2 of the picked row become the code text and the name label.
    ''' </summary>
    Private Sub lstElementos_Seleccionados(ByVal mIndice As Long, ByVal mVista As Integer, ByVal mElementos As Collection, ByRef mActivado As Boolean)
        Dim mCelValores As Estructuras.celValores

        If mElementos.Count = 0 Then Exit Sub

        mCelValores = DirectCast(mElementos.Item(1), Estructuras.celValores)
        If mCelValores.Indice = -2 Then
            Me.txtClave.Tag = 0
            Me.txtClave.Text = String.Empty
            Me.lblPersonal.Text = String.Empty
        Else
            Me.txtClave.Tag = mCelValores.Indice
            Me.txtClave.Text = mCelValores(1)
            Me.lblPersonal.Text = mCelValores(2)
        End If
        Me.Size = Me.pnlContenedor.PreferredSize
        ' GeneralHabilitado(True) fires here and again after Buscar's wait loop ends.
        RaiseEvent GeneralHabilitado(True)
        RaiseEvent Modificado(Me, False)
        mCelValores = Nothing
    End Sub

    ''' <summary>
    ''' Setting a nonzero id looks up the Vendor row by VendID alone, with no company or vendtype
    ''' filter. For example, setting an id with no row leaves Tag 0 and both texts empty, the same
    ''' as setting 0.
    ''' </summary>
    Public Property IndicePersonal() As Long
        Get
            If Me.mCorrecto = False Then Return 0
            Return CLng(Me.txtClave.Tag)
        End Get
        Set(ByVal Valor As Long)
            If Not Me.mCorrecto Then Exit Property

            If Valor = 0 Then
                Me.txtClave.Tag = 0
                Me.txtClave.Text = String.Empty
                Me.lblPersonal.Text = String.Empty
                Me.Size = Me.pnlContenedor.PreferredSize

            Else
                Using mTabla As DataTable = Me.mConexion.Consultar("SELECT VendName, VendID, VendCode FROM Vendor WHERE VendID =" & CStr(Valor), True)
                    If mTabla.Rows.Count > 0 Then
                        Me.txtClave.Tag = Valor
                        With mTabla.Rows(0)
                            Me.txtClave.Text = CStr(.Item("VendCode"))
                            Me.lblPersonal.Text = SecurityProbe.DecodeText(CStr(.Item("VendName")))
                            Me.Size = Me.pnlContenedor.PreferredSize
                        End With
                        Exit Property
                    End If
                    Me.txtClave.Tag = 0
                    Me.txtClave.Text = String.Empty
                    Me.lblPersonal.Text = String.Empty
                    Me.Size = Me.pnlContenedor.PreferredSize
                End Using
            End If
        End Set

    End Property
    ''' <summary>
    ''' Passing False makes txtClave read-only and hides the button. Passing True only makes it
    ''' editable, and the button appears on the next Enter.
    ''' </summary>
    Public Sub MostrarGuardar(ByVal Valor As Boolean)
        AppUtilities.SetControlReadOnly(Me.txtClave, Not Valor)
        If Not Valor Then
            Me.cmdSeleccionar.Visible = False
        End If
    End Sub
    Private Sub pnlTexto_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter
        Me.GotFocus_()
    End Sub
    ''' <summary>
    ''' When editable, the button shows and the label moves to x = 120 next to it. When read-only,
    ''' the label takes the button's own position.
    ''' </summary>
    Private Sub GotFocus_()
        If Not Me.mCorrecto Then Exit Sub
        Me.cmdSeleccionar.Visible = (Me.txtClave.ReadOnly = False)

        Me.lblPersonal.Left = CInt(IIf(Me.txtClave.ReadOnly = False, 120, Me.cmdSeleccionar.Left))
        Me.Size = Me.pnlContenedor.PreferredSize

        Me.txtClave.BackColor = Color.White
        AppUtilities.StartFocusTimer(Me.txtClave, False)
    End Sub

    Private Sub pnlTexto_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Leave
        Me.LostFocus_()
    End Sub
    ''' <summary>
    ''' Leaving while editable with no selection (Tag 0) paints the field in the required-field
    ''' color. The label moves back over the hidden button's slot.
    ''' </summary>
    Private Sub LostFocus_()
        If Me.txtClave.ReadOnly = True Then Exit Sub

        If CLng(Me.txtClave.Tag) = 0 Then
            Me.txtClave.BackColor = AppUtilities.Colors.CampoRequerido(False)
        End If

        Me.cmdSeleccionar.Visible = False

        Me.lblPersonal.Left = Me.cmdSeleccionar.Left

        Me.Size = Me.pnlContenedor.PreferredSize
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        If Me.txtClave.ReadOnly = True Then
            Return MyBase.ProcessCmdKey(msg, keyData)
        End If

        ' &H100 and &H104 are the Windows key-down and system-key-down messages. Other messages go
        ' straight to the base handling.
        If msg.Msg = &H100 Or msg.Msg = &H104 Then
            Select Case keyData
                Case Keys.Enter
                    ' Enter and an unresolved Tab are consumed, so focus does not move until a
                    ' lookup or list pick sets a Tag.
                    Me.Buscar(True)
                    Return True
                Case Keys.Tab
                    If CLng(Me.txtClave.Tag) = 0 Then
                        Me.Buscar(True)
                        Return True
                    End If
                    ' With a representative already chosen, Tab reloads it by id, so the code and
                    ' name shown are refreshed from Vendor. The key then passes on. Tag changes
                    ' only through a lookup or a list pick, so text typed over a chosen code is
                    ' replaced by that record's code.
                    Me.IndicePersonal = CLng(Me.txtClave.Tag)
                Case Keys.F3
                    ' F3 opens the list without a lookup and is not consumed. It still reaches the
                    ' base handling.
                    Me.Buscar(False)
            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub txtClave_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtClave.GotFocus
        If Me.txtClave.ReadOnly = True Then
            Exit Sub
        End If
        Me.txtClave.SelectAll()
    End Sub
    ''' <summary>
    ''' Returns the typed text normalized the same way Buscar normalizes it, even when no lookup has
    ''' matched it.
    ''' </summary>
    Public ReadOnly Property CodigoPersonal() As String
        Get
            If Me.mCorrecto = False Then Return String.Empty
            Return Me.txtClave.Text.Trim.ToUpper
        End Get
    End Property

    Private Sub pnlTexto_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Keeps the control sized to its inner panel whatever the host sets.
        Me.Size = Me.pnlContenedor.PreferredSize
    End Sub

    ''' <summary>
    ''' CampoRequerido is passed to the shared focus timer, which sets focus to txtClave.
    ''' </summary>
    Public Sub DarFoco(Optional ByVal CampoRequerido As Boolean = False)
        AppUtilities.StartFocusTimer(Me.txtClave, CampoRequerido)
    End Sub
End Class
