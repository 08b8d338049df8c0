' Shows a dialog where the user switches automatic attendance on or off and picks an operator,
' then reports the choice to its owner through events. Cargar must run first: it stores the
' company and record indices, sets the checkbox, builds the toolbar, restores the window position
' and puts the starting user on the operator button, whose Tag holds the selected user index. The
' operator button opens a general selection grid. The grid calls ControlHabilitado to enable or
' disable the toolbar and panel, and ControlSeleccionado to write the picked row back. Saving
' raises GenerarAsistencia and closes, leaving Abierto and Cancelado for the owner to read.
Imports DrataLor
Imports DrataLor.Estructuras

Public Class frm_clLaborVentaAsistencia
    Public Delegate Sub GenerateAttendanceHandler(ByVal mOperario As Long, ByVal mEstado As Byte)
    Public Delegate Sub ModifiedHandler(ByVal mValido As Boolean)

    Public Event GenerarAsistencia As GenerateAttendanceHandler
    Public Event Modificado As ModifiedHandler

    Private mIndice As Long
    Private mIndiceEmpresa As Long

    ''' <summary>
    ''' Abierto is cleared when the form closes. Cancelado stays True unless Guardar passes
    ''' validation.
    ''' </summary>
    Public Abierto As Boolean = True
    Public Cancelado As Boolean = True

    Sub New()
        ' User painting with double buffering lets the form draw itself off-screen, which reduces
        ' flicker.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
            ControlStyles.UserPaint Or _
            ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        ' Llamada necesaria para el Diseñador.
        InitializeComponent()
    End Sub
    Public Sub Cargar( _
            ByVal mEmpresa As Long, _
            ByVal mIndice As Long, _
            ByVal mIndiceUsuario As Long, _
            ByVal mAsistenciaActivada As Byte _
        )

        Me.mIndice = mIndice
        Me.mIndiceEmpresa = mEmpresa

        ' Only the exact value 1 checks the box; any other byte leaves it unchecked.
        Me.chkAsistencia.Checked = (mAsistenciaActivada = 1)
        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, , , , True)
        Call subCargarIdioma()

        Call AppGlobals.CargarPosicionVentana(Me, dcTipoObjeto.Form)

        ' The Tag holds the operator index, and Aplicar treats 0 as "no operator".
        Me.btnOperario.Tag = mIndiceUsuario
        Me.btnOperario.Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, mIndiceUsuario)
    End Sub

    Private Sub subCargarIdioma()
        Call AppGlobals.AddToolStripSeparator(Me.tlb_Botones, "Separador1", String.Empty)
        ' Both buttons route to Aplicar, which dispatches on the item name, so "Guardar" and
        ' "Cerrar" must match its Case labels.
        Call AppGlobals.AddToolStripButton(String.Empty, Me.tlb_Botones, "Guardar", 6, "Guardar", _
                         String.Empty, 0, AddressOf Aplicar, String.Empty, 1)
        Call AppGlobals.AddToolStripSeparator(Me.tlb_Botones, "Separador2", String.Empty)
        Call AppGlobals.AddToolStripButton(String.Empty, Me.tlb_Botones, "Cerrar", 7, "Cerrar", _
                         String.Empty, 0, AddressOf Aplicar, String.Empty, 1)

        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Titulo", 2, String.Empty)
    End Sub

    ''' <summary>
    ''' This fixed name is the key for language texts and saved window options, so changing it
    ''' changes those lookups.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "Asistencia Automatica"
        End Get
    End Property

    Private Sub frm_clLaborVentaAsistencia_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Abierto = False
    End Sub

    Private Sub Aplicar(ByVal sender As Object, ByVal e As System.EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case "Cerrar"
                Me.Close()
            Case "Guardar"
                ' If attendance is checked and the Tag is 0, a message is shown and the dialog
                ' stays open. If it is unchecked, saving goes through even with operator 0.
                If Me.chkAsistencia.Checked And CLng(Me.btnOperario.Tag) = 0 Then
                    MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Mensaje", 4, String.Empty), MsgBoxStyle.Information, "Asistencia")
                Else
                    ' For example, a checked box with Tag 15 raises GenerarAsistencia(15, 1), and
                    ' an unchecked box with Tag 0 raises (0, 0).
                    RaiseEvent GenerarAsistencia(btnOperario.Tag, IIf(Me.chkAsistencia.Checked, 1, 0))
                    Me.Cancelado = False
                    Me.Close()
                End If
        End Select
    End Sub

    Private Sub BotonAccion(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOperario.Click
        Call Me.OperarioMostrar(CType(sender, Button).Name)
    End Sub
    Private Sub OperarioMostrar(ByVal mNombre As String)
        Dim unCelda As Collection = New Collection
        Dim mFormato() As Long

        Select Case mNombre
            Case Me.btnOperario.Name
                'Aquí determino los campos que se devolverán al control que llamó a la grilla
                ReDim mFormato(0)

                mFormato(0) = LicenseManager.CurrentUser.ID
                'Aquí se carga el control de la grilla
                AppGlobals.General.SeleccionGeneral(AddressOf ControlHabilitado, tsgTipoSeleccion.Simple, _
                                        mIndiceEmpresa, 0, Me.btnOperario.Tag, _
                                        AddressOf ControlSeleccionado, True, 1, String.Empty, Nothing, 0, False, _
                                        String.Empty, String.Empty, Me.FindForm, mFormato, False)
        End Select

        Do While unCelda.Count > 0
            CType(unCelda.Item(unCelda.Count), celValores).Dispose()
            unCelda.Remove(unCelda.Count)
        Loop

    End Sub
    Private Sub ControlHabilitado(ByVal mBooleano As Boolean)
        Me.tlb_Botones.Enabled = mBooleano
        Me.Panel1.Enabled = mBooleano
    End Sub
    Private Sub ControlSeleccionado(ByVal mIndice As Long, ByVal mTipo As Integer, ByVal mValores As Collection, ByRef mCancelar As Boolean)
        ' An empty selection changes nothing and raises no event.
        If mValores.Count = 0 Then Exit Sub

        Dim mCells As celValores = CType(mValores.Item(1), celValores)

        ' Only type 1 updates the button text and Tag. Any other type still checks the box and
        ' raises Modificado.
        Select Case mTipo
            Case 1      'Esta opción puede que retorne 1 celda con un valor. Sus valores se cargan en los controles asociados al botón
                Me.btnOperario.Text = mCells.ColN(1)
                Me.btnOperario.Tag = mCells.Indice
        End Select

        ' Choosing an operator always turns attendance on, so a following save sends state 1.
        Me.chkAsistencia.Checked = True

        mCells = Nothing
        RaiseEvent Modificado(True)
    End Sub
End Class
