' Shows up to six configurable text fields plus an observations box for one workflow record, then
' validates and saves them to TblObservaciones. OpenWorkflow must run first: it stores the record
' key and workflow line, and on its first call it clears the window and wires the Enter, Validated
' and TextChanged handlers. LoadRecord fills the boxes from a saved observation and then calls
' OcultarCamposSinDatos, which shows or hides each row and sets captions and type tags from a
' definition row. ValidateFields checks the boxes using those tags, and SaveRecord writes them
' back. All of these methods share the per-row Tag values and the loading flags.
Imports DrataLor
Imports DrataLor.Estructuras

Public NotInheritable Class DataEntryControl
    Inherits System.Windows.Forms.UserControl

#Region "Constructor"

    Public Sub New()

        SetStyle(ControlStyles.DoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        UpdateStyles()
        InitializeComponent()

    End Sub

#End Region

#Region "Variables"

    ''' <summary>
    ''' Supplies FormatTextField for the observations box; set by OpenWorkflow, so TextChanged on
    ''' that box needs OpenWorkflow to have run.
    ''' </summary>
    Private _Tareas As ActivityReviewControl
    Private _LineaFlujoTrabajo As clsLineaFlujoTrabajo
    Private _CargandoInformacion As Boolean = False
    Private _CargandoOpciones As Boolean = False
    Private _CargandoDatos As Boolean = False
    ''' <summary>
    ''' True while first-time setup runs, so Campo_TextModificado ignores text changes caused by
    ''' clearing the window.
    ''' </summary>
    Private _PrimerCarga As Boolean = False
    Private _TareaId As Long
    ''' <summary>
    ''' Set after the first OpenWorkflow call, so handlers are bound only once and text formatting
    ''' is only active after setup.
    ''' </summary>
    Private _Entrando As Boolean = False
    Public RecordId As Long = 0
    Public ObjectKind As dcTipoObjeto

#End Region

#Region " Eventos "

    Public Event ValidationFailed As ValidationFailedHandler
    Public Event StateChanged As StateChangedHandler

#End Region

#Region "Inicializar"

    Public Sub OpenWorkflow(ByVal Tareas As ActivityReviewControl, ByVal TareaLlave As Long, ByVal TipoObjeto As dcTipoObjeto, ByVal LineaFlujoTrabajo As clsLineaFlujoTrabajo)
        Me.RecordId = TareaLlave
        Me._LineaFlujoTrabajo = LineaFlujoTrabajo
        Me._Tareas = Tareas
        ' Loads window options on every call; the block below runs only on the first call and
        ' loads them a second time.
        AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)


        _PrimerCarga = True
        If Not Me._Entrando Then
            Me.DoubleBuffered = True
            Me.SuspendLayout()
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)
            AppGlobals.Functions.LimpiarVentana(Me)
            Me.ResumeLayout()
            _PrimerCarga = False
            Me._Entrando = True
            ' Handlers bound here must be released with UnbindEvents, which passes the same three
            ' delegates.
            AppGlobals.Functions.EnlazarEventosVentana(Me, AddressOf Campo_Enter, AddressOf Campo_Validar, AddressOf Campo_TextModificado, Nothing)
        End If

    End Sub

#End Region

#Region " Propiedades "

    ''' <summary>
    ''' Fixed key passed as the window name when window options are loaded.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "NuevoSolicitudes"
        End Get
    End Property

    ''' <summary>
    ''' The six field rows in order, as the designer's RowPanel1-6 give them; each holds its value
    ''' box (RowBox1-6, field type in Tag) and its caption label (RowLabel1-6, required mark in Tag).
    ''' </summary>
    Private ReadOnly Property Filas() As Panel()
        Get
            Return {RowPanel1, RowPanel2, RowPanel3, RowPanel4, RowPanel5, RowPanel6}
        End Get
    End Property

    ''' <summary>
    ''' Builds a new array on each call; Array.IndexOf still finds a box because it compares control
    ''' references. Index i matches row i in Filas and Etiquetas.
    ''' </summary>
    Private ReadOnly Property Cajas() As TextBox()
        Get
            Return {RowBox1, RowBox2, RowBox3, RowBox4, RowBox5, RowBox6}
        End Get
    End Property

    Private ReadOnly Property Etiquetas() As Label()
        Get
            Return {RowLabel1, RowLabel2, RowLabel3, RowLabel4, RowLabel5, RowLabel6}
        End Get
    End Property

#End Region

#Region "Obtener datos"

    ''' <summary>
    ''' Realiza la validación de los campos requeridos.
    ''' </summary>
    ''' <returns>Retorna el control con el campo erróneo.</returns>
    Public Function ValidateFields(ByVal SoloDevolverControlErroneo As Boolean) As Control
        ' The observations box is checked first; if it fails, no field row is checked.
        Dim ResultadoVal = AppGlobals.Connection.ValidarCampo(Me.ObservationsBox.Text, tvTipoCampo.CuadroTexto)
        If Not ResultadoVal.Valido Then
            ' With SoloDevolverControlErroneo True, the call raises no event, shows no message and
            ' moves no focus, so callers can just ask which control is wrong.
            If Not SoloDevolverControlErroneo Then
                RaiseEvent ValidationFailed(Me)
                MsgBox(AppGlobals.Variables.MostrarSistema("90000", ResultadoVal.MensajeError), MsgBoxStyle.Information, "91547")
                AppGlobals.Functions.DarFoco(ResultadoVal.Objeto, True)
            End If
            Return ResultadoVal.Objeto
        End If
        ' The loop stops at the first failing field, so only one message is shown per call.
        For i = 1 To 6
            Dim ControlDato As Control = Cajas(i - 1)
            Dim ControlTag As Control = Etiquetas(i - 1)
            ' A label Tag of 1 marks the row as required. For example, if RowBox3 is empty and
            ' RowLabel3.Tag is 1, RowBox3 is returned with message code 2.
            If ControlDato.Text.Length = 0 And CByte(ControlTag.Tag) = 1 Then
                If Not SoloDevolverControlErroneo Then
                    RaiseEvent ValidationFailed(Me)
                    MsgBox(AppGlobals.Variables.MostrarSistema("90000", 2), MsgBoxStyle.Information, "91547")
                    AppGlobals.Functions.DarFoco(ControlDato, True)
                End If
                Return ControlDato
            End If
            ' A non-empty box whose text FormatoValor cannot format for the type in the box's Tag
            ' fails with message code 3.
            If AppGlobals.Functions.FormatoValor(CType(ControlDato, TextBox), CType(CByte(ControlDato.Tag), tvTipoCampo), 0) Is Nothing Then
                If Not SoloDevolverControlErroneo Then
                    RaiseEvent ValidationFailed(Me)
                    MsgBox(AppGlobals.Variables.MostrarSistema("90000", 3), MsgBoxStyle.Information, "91547")
                    AppGlobals.Functions.DarFoco(ControlDato, True)
                End If
                Return ControlDato
            Else
                ControlDato.BackColor = Color.White
            End If
        Next
        AppGlobals.Functions.QuitarValidacion(Me)
        Return Nothing
    End Function

    ''' <summary>
    ''' Realiza la carga de los datos al dataTable.
    ''' </summary>
    Public Sub SaveRecord()

        ' Looks up the observation by the id from LoadRecord or from an earlier save; zero rows
        ' means a new record.
        Using dtx As DataTable = AppGlobals.Connection.Consultar("ObservacionId=" & _TareaId, "TblObservaciones", True, True)
            Dim dr As DataRow
            If dtx.Rows.Count = 0 Then
                dr = dtx.NewRow
                dtx.Rows.Add(dr)
                AppGlobals.Connection.ValoresPredeterminados(dtx, dr)
                dr("TareaId") = _LineaFlujoTrabajo.Empresa
                dr("Año") = _LineaFlujoTrabajo.IndiceLineaFlujoTrabajo
                dr("TipoObjeto") = dcTipoObjeto.ReferenciaCliente
            Else
                dr = dtx.Rows(0)
            End If

            dr("ObservacionEliminado") = 0
            dr("ObjetoLlave") = Me.RecordId
            ' Sets a column whose name is produced by StringDecoder to 1.
            dr(StringDecoder.GetString(-943666836)) = 1

            For i As Integer = 1 To 6
                Dim ctlTextBox As Control = Cajas(i - 1)
                ' A type tag of 0 stores an empty value. Any other type stores the formatted value
                ' passed through EncodeCipherText; LoadRecord reverses this with DecodeCipherText.
                If CByte(ctlTextBox.Tag) = 0 Then
                    dr("txtValor" & i.ToString) = String.Empty
                Else
                    dr("txtValor" & i.ToString) = LicenseManager.EncodeCipherText(CStr(AppGlobals.Functions.FormatoValor(CType(ctlTextBox, TextBox), CType(CByte(ctlTextBox.Tag), tvTipoCampo), 0)))
                End If
                dr("txtTipoDato" & i.ToString) = CType(CByte(ctlTextBox.Tag), tvTipoCampo)
            Next

            AppGlobals.Connection.Guardar("TblObservaciones", True)

            ' Reads the saved row's id back into _TareaId, so the notes below and any later save
            ' use the same observation.
            Me._TareaId = CLng(dr("observacionid"))

            AppGlobals.Connection.GuardarObservaciones(dcTipoObjeto.Contacto, Me._TareaId, Me.ObservationsBox.Text)

            dr = Nothing
        End Using

    End Sub

    ''' <summary>
    ''' Desvincula los eventos con las funciones.
    ''' </summary>
    Public Sub UnbindEvents()
        AppGlobals.Functions.DesenlazarEventosVentana(Me, AddressOf Campo_Enter, AddressOf Campo_Validar, AddressOf Campo_TextModificado, Nothing)
    End Sub

#End Region

#Region "Cargar datos"

    ''' <summary>
    ''' Carga los datos al formulario.
    ''' </summary>
    Public Sub LoadRecord(ByVal Tarea As Long)
        ' An id below 1 skips loading, so the boxes keep their current text; the rows are still
        ' laid out below.
        _TareaId = Tarea

        If _TareaId >= 1 Then

            ObservationsBox.Text = AppGlobals.Connection.LeerObservaciones(23, _TareaId)

            Using dtxObservacion As DataTable = AppGlobals.Connection.Consultar("ObservacionId=" & _TareaId, True)

                ' Takes the first row without a count check, so a saved observation with this id
                ' is expected to exist.
                Dim drObservacion As DataRow = dtxObservacion.Rows(0)

                Dim ctlFrom As Control
                For i As Integer = 1 To 6
                    ctlFrom = Cajas(i - 1)
                    ctlFrom.Tag = CByte(drObservacion("txtTipoDato" & i.ToString))
                    ctlFrom.Text = AppGlobals.Functions.Formato(LicenseManager.DecodeCipherText(CStr(drObservacion("txtValor" & i.ToString))),
                                                      CType(CByte(drObservacion("txtTipoDato" & i.ToString)), tvTipoCampo), 0,
                                                      True, False)


                Next

                drObservacion = Nothing

            End Using

        End If
        ' Runs after the values are loaded, so the box Tags taken from the definition row replace
        ' the type tags just read from the observation.
        OcultarCamposSinDatos()

    End Sub

#End Region

#Region " Campo Enter "

    Private Sub ObservationsBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ObservationsBox.TextChanged
        ' Gives the box a text-field type only while FormatTextField runs, then clears it. Because
        ' the Tag is then empty, Campo_Validar and Campo_TextModificado skip this box.
        ObservationsBox.Tag = tvTipoCampo.CuadroTexto
        _Tareas.FormatTextField(sender, e)
        ObservationsBox.Tag = String.Empty
    End Sub

#End Region

#Region " Leer y bloquear "

    Public Sub SetReadOnly(ByVal Leer As Boolean)
        ' The window is locked when Leer is True, but the observations box below stays editable
        ' either way.
        AppGlobals.Functions.BloquearVentana(Me, Not Leer)
        ObservationsBox.ReadOnly = False
        ObservationsBox.BorderStyle = BorderStyle.FixedSingle
        _CargandoInformacion = Leer
    End Sub

#End Region

#Region " Funciones de apoyo "

    Private Sub Campo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctl As TextBox = CType(sender, TextBox)
        Dim NombreControl = ctl.Name
        ' Read-only boxes get a collapsed caret instead of a full selection, so no text is shown
        ' as selected.
        If ctl.ReadOnly Then
            ctl.Select(0, 0)
        Else
            ctl.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Evento de validar en el Textbox 
    ''' </summary>
    Private Sub Campo_Validar(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctl As Control = CType(sender, Control)
        ' Only controls whose name contains "TextBox" and whose Tag is not empty are checked; all
        ' others are left as they are.
        If ctl.Tag Is Nothing Then Exit Sub
        Try
            If Not ctl.Name.Contains("TextBox") Then
                Exit Sub
            End If

            If CStr(ctl.Tag) = String.Empty Then
                Exit Sub
            End If

            ctl.BackColor = Color.White

            ' A control not found in Cajas gives index -1; the resulting exception falls into the
            ' empty Catch, and the control keeps the white background set above.
            If ctl.Text.Length = 0 AndAlso CByte(Etiquetas(Array.IndexOf(Cajas, ctl)).Tag) = 1 Then
                ctl.BackColor = AppGlobals.ColorPalette.CampoRequerido(False)
            End If

        Catch

        End Try
    End Sub

    Private Sub Campo_TextModificado(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ctl As TextBox = CType(sender, TextBox)
        ' Changes are ignored during option loading, first-time setup, before OpenWorkflow has
        ' run, and on read-only or untagged boxes.
        If _CargandoOpciones Or ctl.ReadOnly Or _PrimerCarga Or Not _Entrando Or ctl.Tag Is Nothing Then Exit Sub
        _CargandoDatos = True
        If Not ctl.Name.Contains("TextBox") Then
            Exit Sub
        End If
        If CStr(ctl.Tag) = String.Empty Then
            Exit Sub
        End If
        ' Blocks re-entry: if FormatoTexto changes the text, the nested TextChanged sees the flag
        ' and returns at once.
        _CargandoOpciones = True
        AppGlobals.Functions.FormatoTexto(ctl, CType(CByte(ctl.Tag), tvTipoCampo), 0, False)
        _CargandoOpciones = False
    End Sub

#End Region

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' 256 and 260 are the Win32 WM_KEYDOWN and WM_SYSKEYDOWN messages. Enter on a control
        ' whose name starts with one of the listed prefixes is turned into Tab, moving focus
        ' forward; other keys go to the base handler.
        If msg.Msg = 256 Or msg.Msg = 260 Then
            Select Case keyData
                Case Keys.Enter
                    If ActiveControl IsNot Nothing Then
                        With ActiveControl
                            Select Case .Name.Substring(0, 3)
                                Case "txt", "cbo", "arf", "opc", "dtp", "ucb", "lnk"
                                    System.Windows.Forms.SendKeys.Send("{TAB}")
                                    Return True
                            End Select
                        End With
                    End If

            End Select
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function


    Private Sub OcultarCamposSinDatos()

        ' Every row panel starts hidden; if the query returns no row, all of them stay hidden.
        For Each _Objetivo As Control In DataPanel.Controls
            With _Objetivo

                If Array.IndexOf(Filas, _Objetivo) >= 0 Then
                    .Hide()
                End If

            End With
        Next


        ' The definition row is matched by comparing NombreTabla with RecordId as text, and it
        ' supplies each row's caption, required mark and field type.
        Using dt As DataTable = AppGlobals.Connection.Consultar("NombreTabla = '" & RecordId & "'", True)


            If dt.Rows.Count > 0 Then
                Dim dr As DataRow = dt.Rows(0)

                For i = 1 To 6


                    Dim _ControlX As Control = Filas(i - 1)


                    ' A row typed CampoSistema stays hidden. Any other type is shown and brought
                    ' to the front, so visible rows stack above hidden ones.
                    Select Case DirectCast(dr("txtTipoDato" & (i).ToString), tvTipoCampo)
                        Case tvTipoCampo.CampoSistema

                            _ControlX.Hide()

                        Case Else

                            _ControlX.Show()
                            _ControlX.BringToFront()
                    End Select


                    With Cajas(i - 1)


                        .MaxLength = 255
                    End With

                    ' The label shows the definition's txtValor column as the caption, not a
                    ' stored value.
                    Etiquetas(i - 1).Text = CStr(dr("txtValor" & (i).ToString))

                    ' The label Tag becomes the required flag that ValidateFields and
                    ' Campo_Validar compare with 1; the column name is built by StringDecoder plus
                    ' the row number.
                    Etiquetas(i - 1).Tag = CByte(dr(StringDecoder.GetString(-943441417) & i.ToString))

                    Cajas(i - 1).Tag = CByte(dr("txtTipoDato" & (i).ToString))

                Next

                ' Raised after the loop so the observations panel ends above every row panel
                ' brought forward.
                Me.ObservationsPanel.BringToFront()

                dr = Nothing

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Signature of ValidationFailed, which is raised with this control before a validation message
    ''' is shown.
    ''' </summary>
    Public Delegate Sub ValidationFailedHandler(ByVal sender As DataEntryControl)
    ''' <summary>
    ''' Signature of StateChanged; this control declares the event but raises it nowhere.
    ''' </summary>
    Public Delegate Sub StateChangedHandler(ByVal sender As DataEntryControl, ByVal Resultado As Boolean)

End Class
