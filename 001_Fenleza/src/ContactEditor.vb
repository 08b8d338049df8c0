' Edits one contact-type record for a work key and an object kind. BindContext must run first: it
' builds the field collection, wires the shared focus and click handlers, and sets Initialized.
' After that, LoadRecord fills the controls from the contact-types table and SaveRecord writes
' them back. The chosen contact type id lives in ContactTypeBox.Tag, and every change to it goes
' through VisualizarColumnas. That method shows one panel for each of six non-system fields and
' copies each field's type and required flag into control tags. Those tags then drive formatting
' on click, coloring on lost focus and the checks in FindInvalidControl.
Imports DrataLor
Imports DrataLor.Estructuras

Public NotInheritable Class ContactEditor

#Region " Classes "

    ''' <summary>
    ''' ContactChanged carries the contact-type text shown when it is raised, not the id.
    ''' </summary>
    Public Delegate Sub ContactChangedHandler(ByVal sender As ContactEditor, ByVal Valor As String)
    Public Delegate Sub ValidationFailedHandler(ByVal sender As ContactEditor)
    Public Delegate Sub DeleteClickedHandler(ByVal sender As ContactEditor)

    Public Event ContactChanged As ContactChangedHandler

    Public Event ValidationFailed As ValidationFailedHandler

#End Region

#Region " Variables "

    ''' <summary>
    ''' Set only by SetEditable; it gates the selector, the floating help button and the delete
    ''' button.
    ''' </summary>
    Private bBuscarHabilitado As Boolean = False
    ''' <summary>
    ''' Keyed by the "Campo#..." strings held in control tags; filled during the first BindContext
    ''' and emptied by ReleaseFields.
    ''' </summary>
    Private cCamposVentana As Collection
    ''' <summary>
    ''' True while BindContext or LoadRecord fills controls, so the click formatting handler ignores
    ''' clicks in that window.
    ''' </summary>
    Private bVentanaCargando As Boolean
    Private bCampoValidadoFormateado As Boolean = False
    ''' <summary>
    ''' Raised while FormatoTexto rewrites a box's text, so the click handler does not act on its
    ''' own changes.
    ''' </summary>
    Private bValorCargando As Boolean = False
    ''' <summary>
    ''' Work key copied into newly created rows and passed to the contact-type selector.
    ''' </summary>
    Private lIndiceClaveTrabajo As Long
    ''' <summary>
    ''' Written into new rows' CampoTipoCliente column and used as the "ClaveTrabajo=" filter of the
    ''' selector.
    ''' </summary>
    Private dctObjeto As dcTipoObjeto
    ''' <summary>
    ''' Set once by the first BindContext; until then the property setters do nothing and
    ''' IndiceTipoContacto returns 0.
    ''' </summary>
    Public Initialized As Boolean = False

#End Region

#Region " Propiedades "

    Private mAyuda As objContenidos.clsMensajeAyuda

    Public CurrentId As Long
    ''' <summary>
    ''' Devuelve el Identificador interno del tipo de contacto seleccionado
    ''' </summary>
    Public Property IndiceTipoContacto() As Long
        Get
            ' The tag holds a Long id, where 0 means no contact type is chosen.
            If Initialized Then
                Return CLng(ContactTypeBox.Tag)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Long)
            If Not Initialized Then Exit Property
            ContactTypeBox.Tag = value
            ' The display text is looked up by id, and then the field panels are rebuilt for the
            ' new type.
            ContactTypeBox.Text = Variables.MostrarTipoContacto(Connection, value)

            VisualizarColumnas()

        End Set
    End Property

#End Region

#Region " Constructores "

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                 ControlStyles.UserPaint Or _
                 ControlStyles.DoubleBuffer, True)
        UpdateStyles()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub

#End Region

#Region " Contrucción Objeto "

    ''' <summary>
    ''' Context values are replaced on every call, but control setup runs only the first time.
    ''' </summary>
    Public Sub BindContext(ByVal Indice As Long, ByVal Objeto As Estructuras.dcTipoObjeto, ByVal Ayuda As objContenidos.clsMensajeAyuda)
        bVentanaCargando = True

        lIndiceClaveTrabajo = Indice

        dctObjeto = Objeto

        mAyuda = Ayuda

        If Not Initialized Then
            DoubleBuffered = True
            SuspendLayout()

            cCamposVentana = New Collection
            ' Loads window options for the name given by Nombre and fills cCamposVentana with the
            ' technical fields.
            Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, cCamposVentana, True, mAyuda)

            Functions.LimpiarVentana(Me)

            ResumeLayout()

            bVentanaCargando = False
            Initialized = True

            ' Handlers are hooked after Initialized is set so their Initialized checks pass;
            ' ReleaseFields unhooks the same three delegates.
            Functions.EnlazarEventosVentana(Me, AddressOf txtCampoValidado_GotFocus, AddressOf txtCampoValidado_LostFocus, AddressOf txtCampoValidadoReferencia_Click, Nothing)

        End If


    End Sub

#End Region

#Region " Properties "

    Public ReadOnly Property Nombre() As String
        Get
            ' This fixed name is the key passed to Languages for window options and reference
            ' messages.
            Return "ctrTiposContacto"
        End Get
    End Property

    Private bEliminarHabilitado As Boolean = False

    ''' <summary>
    ''' Gestiona la visibilidad del botón Eliminar Registro
    ''' </summary>
    Public WriteOnly Property EliminarVisible() As Boolean
        Set(ByVal value As Boolean)
            If Not Initialized Then Exit Property

            bEliminarHabilitado = value
            ' The button shows only when deletion is allowed and the editor is editable; for
            ' example, EliminarVisible True after SetEditable(False) keeps it hidden.
            DeleteButton.Visible = value And bBuscarHabilitado
        End Set
    End Property

#End Region

#Region " Destrucción "

    ''' <summary>
    ''' Undoes BindContext by unhooking the shared handlers and disposing every celCampo in the
    ''' collection.
    ''' </summary>
    Public Sub ReleaseFields()
        Dim foco As Control = Me

        Functions.DesenlazarEventosVentana(foco, AddressOf txtCampoValidado_GotFocus, AddressOf txtCampoValidado_LostFocus, AddressOf txtCampoValidadoReferencia_Click, Nothing)

        If cCamposVentana IsNot Nothing Then
            ' Works from the last item to the first, using the 1-based Collection index, so Count
            ' shrinks each pass; with 3 items it disposes items 3, 2 and then 1.
            Do Until cCamposVentana.Count <= 0
                CType(cCamposVentana.Item(cCamposVentana.Count), celCampo).Dispose()
                cCamposVentana.Remove(cCamposVentana.Count)
            Loop

            cCamposVentana.Clear()
            cCamposVentana = Nothing
        End If

    End Sub

#End Region


#Region " Eventos de los controles "

    ''' <summary>
    ''' Shared GotFocus handler. The contact-type box gets the floating help button, and any other
    ''' box gets its text selection set.
    ''' </summary>
    Private Sub txtCampoValidado_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txt As TextBox = CType(sender, TextBox)
        Select Case txt.Name
            Case ContactTypeBox.Name
                With txt
                    HelpButton.Visible = bBuscarHabilitado

                    HelpButton.Tag = .Name

                    HelpButton.Parent = .Parent

                    ' The help button moves into the box's parent, 6 pixels right of the box and
                    ' level with its top.
                    HelpButton.Location = New Point(.Left + .Width + 6, .Top)
                End With

            Case Else
                ' A read-only box gets the caret at the start instead of a full selection.
                If txt.ReadOnly Then
                    txt.Select(0, 0)
                Else
                    txt.SelectAll()
                End If

                HelpButton.Visible = False
        End Select

    End Sub

    ''' <summary>
    ''' Shared LostFocus handler that marks required fields. Controls without a Tag are ignored, and
    ''' the empty Catch keeps any lookup or cast failure from escaping.
    ''' </summary>
    Private Sub txtCampoValidado_LostFocus(ByVal sender As Object, ByVal e As EventArgs)
        Dim nCampoValidado As celCampo
        Dim oValidacion As ValidacionCampo

        Dim ctr As Control = CType(sender, Control)
        If ctr.Tag Is Nothing Then
            Exit Sub
        End If

        ' The contact-type box is only reset to white; it is checked in FindInvalidControl
        ' instead.
        If ctr.Name.Contains(ContactTypeBox.Name) Then
            ctr.BackColor = Color.White
            Exit Sub
        End If

        Try
            ' A tag containing "Campo#" names an entry in cCamposVentana, which is validated
            ' through Connection.ValidarCampo.
            If CStr(ctr.Tag).Contains("Campo#") Then
                ' Esta ventana forma se rige por campos técnicos
                nCampoValidado = CType(cCamposVentana.Item(ctr.Tag), celCampo)

                With nCampoValidado
                    ' Valida el campo
                    oValidacion = Connection.ValidarCampo(nCampoValidado, ctr, True, False)

                    ' Muestra el borde del control si requiere llenar el campo
                    If Not oValidacion.Valido Then ctr.BackColor = ColorPalette.CampoRequerido(False)

                    If oValidacion.MensajeError = Estructuras.evErroresValidacion.CampoNuloConDefault Then Exit Sub

                End With

            ElseIf ctr.Name.Contains("txtTipoCampoDato") Then
                ' Esta ventana se adapta en visualización y validación con base en el tipo de campo seleccionado
                ' ... Requiere valor
                If CStr(ctr.Tag) = String.Empty Then Exit Sub

                ' ... aseguramos que siempre inicie sin borde rojo
                ctr.BackColor = Color.White

                ' ... verificamos si requiere llenar
                If ctr.Text.Length = 0 Then
                    ' The required flag sits on a sibling control, found by swapping the name
                    ' prefix; "txtTipoCampoDato3" looks up "chkRequiereValor3", and a tag of 1
                    ' means required. A missing sibling throws, which the Catch absorbs.
                    If CByte(ctr.Parent.Controls.Find(ctr.Name.Replace("txtTipoCampoDato", "chkRequiereValor"), True)(0).Tag) = 1 Then
                        ' ... marcamos el control
                        ctr.BackColor = ColorPalette.CampoRequerido(False)
                    End If
                End If

            End If
        Catch

        End Try

    End Sub

    ''' <summary>
    ''' Shared click handler that reformats the clicked box according to its field type.
    ''' </summary>
    Private Sub txtCampoValidadoReferencia_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txt As TextBox = CType(sender, TextBox)
        ' Skips clicks during loading or reformatting, on read-only or untagged boxes, and before
        ' binding.
        If bValorCargando Or txt.ReadOnly Or bVentanaCargando Or Not Initialized Or txt.Tag Is Nothing Then Exit Sub


        Dim cCampo As celCampo

        ' Raised for every eligible click before formatting, even when the branches below then
        ' exit.
        RaiseEvent ContactChanged(Me, ContactTypeBox.Text)

        bCampoValidadoFormateado = True

        If CStr(txt.Tag).Contains("Campo#") Then
            cCampo = CType(cCamposVentana.Item(txt.Tag), celCampo)
            bValorCargando = True
            ' txtCodigoCorto boxes pass False as the last FormatoTexto argument; all other Campo#
            ' boxes pass True.
            If txt.Name.Contains("txtCodigoCorto") Then
                Functions.FormatoTexto(txt, cCampo.Mensaje.TipoCampo, cCampo.Mensaje.Longitud, False)
            Else
                Functions.FormatoTexto(txt, cCampo.Mensaje.TipoCampo, cCampo.Mensaje.Longitud, True)
            End If

        ElseIf txt.Name.Contains("txtTipoCampoDato") Then
            ' Esta ventana se adapta en visualización y validación con base en el tipo de campo seleccionado
            ' ... Requiere valor
            If CStr(txt.Tag) = String.Empty Then Exit Sub

            bValorCargando = True
            ' For these boxes the Tag holds the tvTipoCampo value as a byte, and the length
            ' argument is 0.
            Functions.FormatoTexto(txt, CType(CByte(txt.Tag), tvTipoCampo), 0, True)
        Else
            ' Boxes matching neither pattern leave bValorCargando unchanged.
            Exit Sub
        End If

        bValorCargando = False
    End Sub

#End Region

#Region " Validar Campos Ventana "

    ''' <summary>
    ''' Enter and F3 are handled only on key-down messages; every other key goes to the base
    ''' handler.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean

        If msg.Msg = clsMensajes.WM_KEYDOWN Or msg.Msg = clsMensajes.WM_SYSKEYDOWN Then
            Dim Codigo As String

            Select Case keyData
                Case Keys.Enter
                    If ActiveControl IsNot Nothing Then
                        With ActiveControl
                            Select Case .Name
                                ' On the contact-type box, Enter opens the selector, and returning
                                ' True consumes the key.
                                Case ContactTypeBox.Name
                                    ' // Elimina el salto de línea antes que se procese la tecla
                                    btnBuscarTipoContacto_Click(.Name)

                                    Return True

                                Case Else
                                    ' The first three characters of the control name decide
                                    ' whether Enter acts like Tab, which needs names at least
                                    ' three characters long.
                                    Codigo = .Name.Substring(0, 3)
                                    Select Case Codigo

                                        Case "txt", "udc", "chb", "nud", "rdo"
                                            SendKeys.Send("{TAB}")
                                            Return True

                                        ' Other prefixes fall through to the base handling of
                                        ' Enter.
                                        Case Else

                                    End Select
                            End Select
                        End With
                    End If

                ' F3 opens the selector only from the contact-type box; other controls fall
                ' through to the base handler.
                Case Keys.F3
                    If ActiveControl IsNot Nothing Then
                        With ActiveControl
                            Select Case .Name
                                Case ContactTypeBox.Name

                                    ' // Elimina el salto de línea antes que se procese la tecla
                                    btnBuscarTipoContacto_Click(.Name)

                                    Return True

                            End Select
                        End With
                    End If

            End Select
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

#End Region

#Region "Mover Registros"

#Region "Cargar Registro"

    ''' <summary>
    ''' An id below 1 starts a new record: the type is cleared and editing is enabled. Otherwise the
    ''' row with IdTipoContacto equal to the id is read.
    ''' </summary>
    Public Sub LoadRecord(ByVal Indice As Long)

        CurrentId = Indice

        If CurrentId < 1 Then
            ContactTypeBox.Tag = 0

            Call SetEditable(True)
        Else
            Using dtTipoCliente As DataTable = Connection.Consultar("Select * From " & dctTablas.TiposContacto & " Where IdTipoContacto = " & CStr(CurrentId), True)

                With Me
                    bVentanaCargando = True

                    ' Fills the Campo# technical fields from the queried table.
                    Connection.CargarCamposVentana(Me, cCamposVentana, dtTipoCliente, "tblTiposCliente", True)

                    ' ... Cargamos los campos técnicos
                    Dim ndrTabla As DataRow = dtTipoCliente.Rows(0)

                    ' ... Cargamos valores simples de campos de tipo alfanumérico
                    NotesBox.Text = Connection.LeerObservaciones(dcTipoObjeto.Tercero, CurrentId)

                    ' ... Cargamos el campo 1 ... Código o referencia a la otra tabla
                    ContactTypeBox.Tag = CLng(ndrTabla(Tablas.TiposContacto.CampoTipoContacto))

                    ContactTypeBox.Text = Variables.MostrarTipoContacto(Connection, CLng(ndrTabla(Tablas.TiposContacto.CampoTipoContacto)))


                    ' For each of the six dynamic fields, the tag gets the field-type byte. The
                    ' text gets the stored value, passed through LicenseManager.DecodeCipherText
                    ' and formatted for that type.
                    For I As Integer = 1 To 6
                        With MainPanel.Controls.Find("txtTipoCliente_Codigo" & CStr(I), True)(0)
                            .Tag = CByte(ndrTabla(Tablas.TiposContacto.CampoTipoCampo & CStr(I)))
                            .Text = Functions.Formato(LicenseManager.DecodeCipherText(CStr(ndrTabla(Tablas.TiposContacto.CampoValor & CStr(I)))), CType(CByte(ndrTabla(Tablas.TiposContacto.CampoTipoCampo & CStr(I))), tvTipoCampo), 0, True, False)
                        End With
                    Next

                End With

                ' Cleared only on the existing-record path.
                bVentanaCargando = False


            End Using
        End If

        ' Runs on both paths; with tag 0 and no matching row it leaves every field panel hidden.
        VisualizarColumnas()

    End Sub

#End Region

#Region " Bloquear Ventana "

    ''' <summary>
    ''' The parameter means editable. False locks the window, hides the delete and help buttons, and
    ''' disables the selector.
    ''' </summary>
    Public Sub SetEditable(ByVal Visible As Boolean)

        HelpButton.Visible = False
        Functions.BloquearVentana(Me, Not Visible)
        DeleteButton.Visible = Visible And bEliminarHabilitado

        bBuscarHabilitado = Visible

    End Sub
#End Region

#Region " Validar Campos Ventana "

    ''' <summary>
    ''' Returns the first invalid control after showing a message and focusing it, or Nothing when
    ''' all checks pass. Checks run in this order: Campo# fields, notes, contact type, then the six
    ''' dynamic fields, and ValidationFailed is raised before each message.
    ''' </summary>
    Public Function FindInvalidControl() As System.Windows.Forms.Control
        Dim Indice As Object, St As String
        Dim oValidacion As ValidacionCampo

        oValidacion = Connection.ValidarCamposVentana(Me, cCamposVentana, "tblTiposCliente", False)

        If Not oValidacion.Valido Then
            RaiseEvent ValidationFailed(Me)

            MsgBox(Variables.MostrarSistema("2479", oValidacion.MensajeError), MsgBoxStyle.Information, cgTituloAplicacion)
            Functions.DarFoco(oValidacion.Objeto, True)

            Return oValidacion.Objeto
        End If

        Indice = NotesBox.Text
        ' Notes are checked as TextoExtenso.
        oValidacion = Connection.ValidarCampo(Indice, tvTipoCampo.TextoExtenso)

        If Not oValidacion.Valido Then
            RaiseEvent ValidationFailed(Me)

            MsgBox(Variables.MostrarSistema("2479", oValidacion.MensajeError), MsgBoxStyle.Information, cgTituloAplicacion)
            Functions.DarFoco(oValidacion.Objeto, True)

            Return oValidacion.Objeto
        End If

        Dim cControlActual As Control
        Dim cCodigo As Control

        ' A tag of 0 means no contact type is chosen, so the reference message is shown instead of
        ' a system message.
        If CLng(ContactTypeBox.Tag) = 0 Then
            RaiseEvent ValidationFailed(Me)

            Functions.DarFoco(ContactTypeBox, True)
            St = "Tipos de Contactos"
            MsgBox(Languages.MensajePantallaReferencia(Nombre, St, 1, String.Empty), MsgBoxStyle.Information, cgTituloAplicacion)

            Return ContactTypeBox

        Else
            ' // Realizamos la validación de cada campo ... valor y tipo de dato
            For I As Integer = 1 To 6
                ' The Codigo box holds the value, while the Referencia box's Tag holds the
                ' required flag set by VisualizarColumnas.
                cControlActual = MainPanel.Controls.Find("txtTipoCliente_Codigo" & CStr(I), True)(0)

                cCodigo = MainPanel.Controls.Find("txtTipoCliente_Referencia" & CStr(I), True)(0)

                ' // Revisamos si haya el valor del campo
                If cControlActual.Text.Length = 0 And CByte(cCodigo.Tag) = 1 Then
                    RaiseEvent ValidationFailed(Me)

                    MsgBox(Variables.MostrarSistema("2479", evErroresValidacion.ValorRequerido), MsgBoxStyle.Information, cgTituloAplicacion)
                    Functions.DarFoco(cControlActual, True)

                    Return cControlActual

                ElseIf Functions.FormatoValor(CType(cControlActual, Windows.Forms.TextBox), CType(CByte(cControlActual.Tag), tvTipoCampo), 0) Is Nothing Then
                    RaiseEvent ValidationFailed(Me)

                    MsgBox(Variables.MostrarSistema("2479", evErroresValidacion.TipoDatoInvalido), MsgBoxStyle.Information, cgTituloAplicacion)
                    Functions.DarFoco(cControlActual, True)

                    Return cControlActual

                End If

                ' A field that passes is reset to white, clearing any earlier mark.
                cControlActual.BackColor = Color.White

            Next

        End If

        ' // Si todo está perfecto limpie el campo ... limpie.
        Functions.QuitarValidacion(Me)

        Return Nothing
    End Function

#End Region

#Region " Grabar un Registro Nuevo "

    ''' <summary>
    ''' Reuses the row for CurrentId or appends a new one; new rows get the work key, the related
    ''' object and dctObjeto. This method runs no validation itself.
    ''' </summary>
    Public Sub SaveRecord(ByVal ObjetoRelacionado As Long)

        Using dtDatos As DataTable = Connection.Consultar("Select * From " & dctTablas.TiposContacto & " Where IdTipoContacto = " & CStr(CurrentId), "Tipos de Contactos", True, True)
            Dim drFila As DataRow

            If dtDatos.Rows.Count = 0 Then
                drFila = dtDatos.NewRow()
                dtDatos.Rows.Add(drFila)

                drFila.Item(Tablas.TiposContacto.CampoTipoClaveTrabajo) = lIndiceClaveTrabajo
                drFila.Item(Tablas.TiposContacto.CampoTipoTipoObjeto) = ObjetoRelacionado
                drFila.Item(Tablas.TiposContacto.CampoTipoCliente) = dctObjeto

            Else
                drFila = dtDatos.Rows(0)
            End If

            ' Each save clears the deleted flag and sets language 1.
            drFila.Item(Tablas.TiposContacto.CampoEstaBorrado) = 0

            drFila.Item(Tablas.TiposContacto.CampoTipoContacto) = CLng(ContactTypeBox.Tag)

            drFila.Item(Tablas.TiposContacto.CampoIdioma) = 1


            ' The Campo# fields are written first, then the six dynamic fields into the same row.
            Connection.GuardarCamposVentana(Me, cCamposVentana, dtDatos, "tblTiposCliente", True)

            Dim ctlCampo As Control

            For I As Integer = 1 To 6
                ' ... Datos de los Campos Dinámicos
                ctlCampo = MainPanel.Controls.Find("txtTipoCliente_Codigo" & CStr(I), True)(0)

                ' Field type 0 stores an empty value; otherwise the formatted value is passed
                ' through LicenseManager.EncodeCipherText.
                If CByte(ctlCampo.Tag) = 0 Then
                    drFila.Item(Tablas.TiposContacto.CampoValor & CStr(I)) = String.Empty
                Else
                    drFila.Item(Tablas.TiposContacto.CampoValor & CStr(I)) = LicenseManager.EncodeCipherText(CStr(Functions.FormatoValor(CType(ctlCampo, TextBox), CType(CByte(ctlCampo.Tag), tvTipoCampo), 0)))
                End If

                drFila.Item(Tablas.TiposContacto.CampoTipoCampo & CStr(I)) = CType(CByte(ctlCampo.Tag), tvTipoCampo)

            Next


            Connection.Guardar("Tipos de Contactos", True)

            ' Read after Guardar, so a new record's index becomes CurrentId before its notes are
            ' saved under it.
            CurrentId = CLng(drFila.Item(Tablas.TiposContacto.CampoIndice))

            Connection.GuardarObservaciones(dcTipoObjeto.Tercero, CurrentId, NotesBox.Text)

        End Using

    End Sub

#End Region

#Region " Botón Buscar Tipos de Contacto "


    ''' <summary>
    ''' The button's Tag holds the name of the box it was placed beside in GotFocus.
    ''' </summary>
    Private Sub btnBuscarTipoObjeto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpButton.Click
        btnBuscarTipoContacto_Click(CStr(CType(sender, Windows.Forms.Button).Tag))

    End Sub

    Private Sub btnBuscarTipoContacto_Click(ByVal Ctr As String)
        ' While the editor is not editable, the selector never opens, whether reached by key,
        ' button or ShowContactTypeSelector.
        If Not bBuscarHabilitado Then Exit Sub

        Select Case Ctr
            Case ContactTypeBox.Name

                ' Opens the general selector for contact types, filtered by "ClaveTrabajo=" plus
                ' dctObjeto, with the current tag as the preselected id. The choice returns
                ' through clsGeneral_Seleccionados with flag 1.
                General.SeleccionGeneral(AddressOf clsGeneral_GeneralHabilitado, _
                                         tsgTipoSeleccion.TiposContacto, lIndiceClaveTrabajo, 0, CLng(ContactTypeBox.Tag), _
                                         AddressOf clsGeneral_Seleccionados, True, 1, "ClaveTrabajo=" & CStr(dctObjeto), Nothing, 0, False, String.Empty, String.Empty, Me.FindForm, Nothing, False)

        End Select

    End Sub

    ''' <summary>
    ''' The selector uses this to enable or disable the host form, which must be a frmDatos; calls
    ''' after disposal are ignored.
    ''' </summary>
    Private Sub clsGeneral_GeneralHabilitado(ByVal Habilitado As Boolean)
        If IsDisposed Then Exit Sub

        CType(Me.FindForm, Fenleza.frmDatos).GeneralHabilitado(Habilitado)
    End Sub

    ''' <summary>
    ''' For flag 1, the first celValores supplies the id and the column 1 text. An empty selection
    ''' leaves everything as it was.
    ''' </summary>
    Private Sub clsGeneral_Seleccionados(ByVal lindiceBusqueda As Long, ByVal Flag As Integer, ByVal Valores As Collection, ByRef EnProceso As Boolean)


        Select Case Flag
            Case 1 ' // Tipo de Contacto
                If Valores.Count = 0 Then Exit Sub

                With CType(Valores.Item(1), Estructuras.celValores)
                    ContactTypeBox.Text = .ColN(1)
                    ContactTypeBox.Tag = .Indice
                End With

                VisualizarColumnas()
                Functions.DarFoco(DescriptionBox, False)


                RaiseEvent ContactChanged(Me, ContactTypeBox.Text)
                bCampoValidadoFormateado = True

            Case Else
        End Select

    End Sub

#End Region

#Region " Visualizar Columnas "

    ''' <summary>
    ''' Hides every pnlCampo panel, then shows one for each field of the chosen type and loads its
    ''' tags.
    ''' </summary>
    Private Sub VisualizarColumnas()
        Dim nDrTabla As System.Data.DataRow

        ' ... Dejamos el control listo
        For Each Controles As Control In MainPanel.Controls
            If Not Controles.Name.Contains("pnlCampo") Then Continue For

            ' ... ocultamos la caja ... original
            Controles.Hide()
        Next

        ' A tag of 0 or an unknown id returns no rows, so every panel stays hidden.
        Using dtTabla As DataTable = Connection.Consultar("Select * From dbo.tblTiposClientes Where IdTipoCliente = " & CLng(ContactTypeBox.Tag), True)
            ' ... Validamos que exista un tipo de contacto definido
            If dtTabla.Rows.Count = 0 Then Exit Sub
            nDrTabla = dtTabla.Rows(0)

            For Indice As Integer = 1 To 6

                Dim pnlCampo As Panel = CType(MainPanel.Controls.Item("pnlCampo" & CStr(Indice)), Panel)

                ' Fields of type CampoSistema keep their panel hidden; all other types are shown
                ' on top.
                Dim tipoControl As tvTipoCampo = DirectCast(nDrTabla(Tablas.TiposContacto.CampoTipoCampo & CStr(Indice)), tvTipoCampo)
                If tipoControl = tvTipoCampo.CampoSistema Then
                    pnlCampo.Hide()

                Else

                    pnlCampo.Show()
                    pnlCampo.BringToFront()

                End If

                ' // Establecemos el valor máximo del TextBox
                With CType(pnlCampo.Controls.Item("txtTipoCliente_Codigo" & CStr(Indice)), TextBox)
                    .MaxLength = 255
                End With

                ' The Referencia box shows the column value, and its Tag takes the RequiereValorN
                ' byte that FindInvalidControl reads as the required flag.
                pnlCampo.Controls.Item("txtTipoCliente_Referencia" & CStr(Indice)).Text = CStr(nDrTabla(Tablas.TiposContacto.CampoValor & CStr(Indice)))
                pnlCampo.Controls.Item("txtTipoCliente_Referencia" & CStr(Indice)).Tag = CByte(nDrTabla("RequiereValor" & CStr(Indice)))
                pnlCampo.Controls.Item("txtTipoCliente_Codigo" & CStr(Indice)).Tag = CByte(nDrTabla(Tablas.TiposContacto.CampoTipoCampo & CStr(Indice)))
            Next

            ' The notes panel is brought to the front after the field panels.
            NotesPanel.BringToFront()
        End Using

    End Sub


#End Region

    ''' <summary>
    ''' Every key press is suppressed, so the contact type can only be set through the selector.
    ''' </summary>
    Private Sub txtCampoValidado_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ContactTypeBox.KeyDown
        e.SuppressKeyPress = True
    End Sub

#End Region

#Region " Eliminar el Idioma Actual "

    ''' <summary>
    ''' Lets the host open the selector; it stays subject to the editable check.
    ''' </summary>
    Public Sub ShowContactTypeSelector()
        btnBuscarTipoContacto_Click(ContactTypeBox.Name)
    End Sub

    Private Sub btnEliminarIdioma_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.MouseEnter
        Functions.MarcarBoton(sender, True)
    End Sub

    Private Sub btnEliminarIdioma_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.MouseLeave
        Functions.MarcarBoton(sender, False)
    End Sub

    Private Sub btnEliminarIdioma_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteButton.Click
        ' The deletion itself is left to DeleteRequested subscribers.
        RaiseEvent DeleteRequested(Me)
    End Sub

    Public Event DeleteRequested As DeleteClickedHandler

#End Region

#Region " Digitar Campo Rápido "

    ''' <summary>
    ''' Nothing means default focus: the contact-type box if no type is chosen, otherwise the
    ''' description box.
    ''' </summary>
    Public Sub FocusControl(ByVal TextBox As Control)
        Dim nControl As Control = TextBox

        If nControl Is Nothing Then
            If CLng(ContactTypeBox.Tag) = 0 Then
                Functions.DarFoco(ContactTypeBox, False)
            Else
                Functions.DarFoco(DescriptionBox, False)
            End If
        Else
            Functions.DarFoco(TextBox, True)
        End If
    End Sub

#End Region

End Class
