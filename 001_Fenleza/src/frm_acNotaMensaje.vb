' Shows an internal note or message attached to a client or supplier, and hands its data, saving
' and editing to the embedded ctlMsg control. Cargar runs the base load and may first ask the user
' to pick a client. It then takes over ctlMsg's toolbar and loads the data through
' DatosPredeterminados. PropiedadesAdicionales links a related object and reloads, which can add a
' toolbar button that opens that object's own form. The form chosen for that object depends on its
' type and, for many types, on a row read from the RELACIONES table. Events raised by ctlMsg feed
' back into the base form's enable, save and modify handling.
Imports DrataLor.Estructuras

Public Class frm_acNotaMensaje
    Inherits Fenleza.frmDatos
    ''' <summary>
    ''' Client or supplier the note belongs to. Zero means none is known yet, and Cargar then asks
    ''' the user to choose one through BuscarClientes.
    ''' </summary>
    Private mIndiceCliente As Long
    ''' <summary>
    ''' Set when the chosen client already has a form open. BuscarClientes brings that form to the
    ''' front and then clears this reference.
    ''' </summary>
    Private mFormASubir As frmDatos
    Private mTipoInteresado As dcTipoObjeto
    Private mTipoActividad As acTipoActividad
    Private mTipoObjetoRelacionar As dcTipoObjeto
    Private mIndiceObjetoRelacionar As Long
    ''' <summary>
    ''' Label passed to ctlMsg.Guardar on save. It stays empty unless PropiedadesAdicionales sets
    ''' it.
    ''' </summary>
    Private mEtqObjetoRelacionable As String = String.Empty

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The Long arguments for client type and activity type are stored into enum fields by implicit
    ''' conversion. The parameter mIndiceCliente hides the field, so the field is reached only
    ''' through Me.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal mIndiceCliente As Long, ByVal mTipoCliente As Long, ByVal mTipoActividad As Long, ByVal Opcion4 As Long, ByVal mTipoObjetoPropietario As dcTipoObjeto, ByVal mLineaFlujoTrabajo As DrataLor.clsLineaFlujoTrabajo)
        MyBase.Cargar(mIndice, mEmpresa, mIndiceCliente, mTipoCliente, mTipoActividad, Opcion4, mTipoObjetoPropietario, mLineaFlujoTrabajo)
        Me.mIndiceCliente = mIndiceCliente
        Me.mTipoInteresado = mTipoCliente
        Me.mTipoActividad = mTipoActividad

        ' The client prompt appears only when there is no workflow line, no client and no owner
        ' type at the same time. If the user cancels, or the choice resolves to an already open
        ' form, this form is disposed and loading stops.
        If mLineaFlujoTrabajo Is Nothing And Me.mIndiceCliente = 0 And Me.TipoObjetoPropietario = 0 Then
            If Not BuscarClientes() Then
                Me.Espera_Guardar(False)
                Me.Dispose()
                Exit Sub
            End If
        End If

        ' Moving ctlMsg's toolbar onto the form and making it BarraPrincipal means that
        ' MostrarBoton and DatosPredeterminados add and hide buttons on that bar.
        Me.ctlMsg.BarraImportantes.Parent = Me
        Me.BarraPrincipal = Me.ctlMsg.BarraImportantes
        Me.MostrarBoton(0)
        Me.TerminarCarga(False)
        Me.TituloVentana()
        Me.ObtenerPanelCabecera().Hide()

        ' The data is loaded only for an existing record or for a workflow line. A new note opened
        ' in any other way skips DatosPredeterminados here.
        If mIndice > 0 Or LineaFlujoTrabajo IsNot Nothing Then
            DatosPredeterminados()
        End If
    End Sub


    ''' <summary>
    ''' Links the note to an object supplied by the caller and reloads at once. Buttons for that
    ''' object are added only if the record already exists and BarraPrincipal has been set by
    ''' Cargar.
    ''' </summary>
    Public Sub PropiedadesAdicionales(ByVal mTipoObjeto As dcTipoObjeto, ByVal mIndiceObjeto As Long, ByVal mEtiqueta As String)
        'Establecer objeto relacionar - Viene del sistema
        Me.mTipoObjetoRelacionar = mTipoObjeto
        Me.mIndiceObjetoRelacionar = mIndiceObjeto
        Me.mEtqObjetoRelacionable = mEtiqueta
        Me.DatosPredeterminados()
    End Sub

    ''' <summary>
    ''' Only the value 0 is handled; any other value does nothing. It puts the form in view mode:
    ''' the save button is hidden, the tag is cleared, and the modifying suffix is removed from the
    ''' title.
    ''' </summary>
    Private Sub MostrarBoton(ByVal mBoton As Long)
        Select Case mBoton
            Case 0
                'Establecer botones y color
                Me.BotonGeneral()
                Me.MostrarGuardar(False)
                Me.accBoton.Tag = String.Empty
                Me.Text = Me.Text.Replace(" - Modificando", String.Empty)

                'Establecer el botón Salir
                If Me.ObtenerFichas().TotalBotones = 0 Then
                    Me.ObtenerFichas().AgregarBoton(String.Empty, "Salir", String.Empty, 1, Nothing, String.Empty)
                End If

                'Mostrar Controles
                Me.ObtenerPanelPrincipal().Show()
                Me.PanelObjetos.Show()

                'Logo del tipos objetos
                Select Case Me.mTipoActividad
                    Case acTipoActividad.ActividadInternaCliente : LogoTipoObjeto(dcTipoObjeto.NotaMensajeCliente, 2)
                    Case acTipoActividad.ActividadInternaProveedor : LogoTipoObjeto(dcTipoObjeto.NotaMensajeProveedor, 2)
                End Select

                Call AppGlobals.Functions.BotonVisible(Me.BarraPrincipal, "ObjetoRelacionado", False, True)
                OcultarConfig()

        End Select
    End Sub

    ''' <summary>
    ''' Clears the base form first and then the note control, so both are empty.
    ''' </summary>
    Protected Overrides Sub BorrarPrincipal()
        MyBase.BorrarPrincipal()
        Me.ctlMsg.Borrar()
    End Sub

    ''' <summary>
    ''' On a reload of a form that is already loaded, the main session is reset before ctlMsg
    ''' receives the full context again, including the related object and the owner type.
    ''' </summary>
    Private Sub DatosPredeterminados()
        If Me.Cargado Then Call AppGlobals.ResetMainSession()
        Me.ctlMsg.CargarDatos(Me.Empresa, Me.Indice, Me.mIndiceCliente, Me.mTipoInteresado, Me.mTipoActividad, Me.LineaFlujoTrabajo, Me.mIndiceObjetoRelacionar, Me.mTipoObjetoRelacionar, Me.TipoObjetoPropietario)

        Select Case Me.mTipoActividad
            Case acTipoActividad.ActividadInternaCliente : Me.Text = AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.NotaMensajeCliente)
            Case acTipoActividad.ActividadInternaProveedor : Me.Text = AppGlobals.Variables.MostrarTipoObjeto(dcTipoObjeto.NotaMensajeProveedor)
        End Select

        ' The save button is shown only for a new record, where Indice is 0.
        Me.MostrarGuardar(Me.Indice = 0)
        If Me.BarraPrincipal IsNot Nothing Then
            ' The ContainsKey checks stop the Interesado and ObjetoRelacionable buttons from being
            ' added twice when this method runs again, for example from Cargar and then from
            ' PropiedadesAdicionales.
            If Me.Indice > 0 And Me.mIndiceCliente > 0 And Not Me.BarraPrincipal.Items.ContainsKey("Interesado") Then
                Call AppGlobals.AddToolStripSeparator(Me.BarraPrincipal, "Mostrar", String.Empty)
                Call AppGlobals.AddToolStripButton(String.Empty, Me.BarraPrincipal, "Interesado", 14, "Cliente", String.Empty, 0, AddressOf BarraBotonClick, String.Empty, 1)
            End If

            ' The related-object button needs an existing record, a related index and type above
            ' zero, and a related type that differs from the interested party's type. Relating the
            ' note to an object of the same type as its client therefore adds no second button.
            If Me.Indice > 0 And Me.mIndiceObjetoRelacionar > 0 And Not Me.BarraPrincipal.Items.ContainsKey("ObjetoRelacionable") And Me.mTipoObjetoRelacionar > 0 And Me.mTipoInteresado <> Me.mTipoObjetoRelacionar Then
                Call AppGlobals.AddToolStripSeparator(Me.BarraPrincipal, "Mostrar", String.Empty)
                Call AppGlobals.AddToolStripButton(String.Empty, Me.BarraPrincipal, "ObjetoRelacionable", 0, "ObjetoRelacionable", AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943661569), 3, String.Empty) & " - " & AppGlobals.Variables.MostrarTipoObjeto(Me.mTipoObjetoRelacionar), 0, AddressOf BarraBotonClick, String.Empty, 1)
            End If
        End If
        ' Runs after the toolbar changes so the control reflects the loaded state.
        Me.ctlMsg.Refrescar()
    End Sub

    Protected Overrides Sub BotonClick(ByVal mNombre As String, ByVal IndiceContenido As Long)
        ' Guards against clicks arriving after Cargar has disposed the form on a cancelled client
        ' choice.
        If Me.IsDisposed Then Exit Sub
        Select Case mNombre
            Case "Interesado"
                ' With a workflow line, its client is opened with type 2. Otherwise the stored
                ' client index and interested-party type are used.
                If Me.LineaFlujoTrabajo IsNot Nothing Then
                    Call AppGlobals.OpenFormByName(StringTable.GetString(-943669383), Me.Empresa, Me.LineaFlujoTrabajo.IndiceCliente, 2, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Else
                    Call AppGlobals.OpenFormByName(StringTable.GetString(-943669383), Me.Empresa, Me.mIndiceCliente, Me.mTipoInteresado, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                End If

            Case "ObjetoRelacionable"
                ' Campaign, program and manager each have their own opener. The five listed types
                ' read their type again from RELACIONES. Every other type goes through the
                ' workflow-line lookup.
                Select Case Me.mTipoObjetoRelacionar
                    Case dcTipoObjeto.Campana
                        mSubirFichaCampana()
                    Case dcTipoObjeto.Programa
                        mSubirFichaPrograma()
                    Case dcTipoObjeto.Gestor
                        mSubirFichaGestores()
                    Case dcTipoObjeto.Evento, dcTipoObjeto.Consecucion, dcTipoObjeto.Oportunidad, dcTipoObjeto.Patente, dcTipoObjeto.CanalInternet
                        mSubirFichaRelacionado()
                    Case Else
                        mSubirFichaLineaFlujoTrabajoRelacionada()
                End Select
        End Select
        ' The base handler runs for every button, including the two handled above.
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long, ByRef Cancelar As Boolean)
        ' Cancelar is ByRef, so every tab click on this form is reported back as cancelled.
        Cancelar = True
    End Sub

#Region " Miembro de frmDatos "

    ''' <summary>
    ''' Passes ctlMsg's enable state on to the base form.
    ''' </summary>
    Private Sub FichasHabilitado(ByVal mHabilitado As Boolean) Handles ctlMsg.ctlFichasHabilitado
        Me.GeneralHabilitado(mHabilitado)
    End Sub

    Private Sub FichasGuardado() Handles ctlMsg.GuardarCorrecto
        ' Reports a successful save to the base form with the revision index held by ctlMsg.
        Me.Guardado(Me.IndiceRevision, Me.Nuevo)
    End Sub

    Private Sub FichasModificando(ByVal mModificando As Boolean) Handles ctlMsg.ctlFichasModificando
        ' Marks the Salir button as modifying or not, following ctlMsg.
        Me.ObtenerFichas().BotonModificando(New Object() {"Salir"}) = mModificando
    End Sub

    Private Sub MostrarSoporte() Handles ctlMsg.ctlMostrarSoporte
        Me.Close()
    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' Saving is done entirely by ctlMsg, which also receives the related-object label.
        Return Me.ctlMsg.Guardar(Me.mEtqObjetoRelacionable)
    End Function

    Protected Overrides Sub Cancelar()
        Me.ObtenerFichas().BotonModificando(New Object() {"Salir"}) = False
        ' The form closes only when ctlMsg holds no revision, that is, nothing has been saved.
        ' Otherwise it stays open after the edit is cancelled.
        If Me.IndiceRevision = 0 Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' ctlInteresados_Seleccionados is the selection callback. It either sets mIndiceCliente or
    ''' stores an already open form in mFormASubir. Example: the user picks a client whose form is
    ''' already open, so mIndiceCliente stays 0, that form is activated, and the function returns
    ''' False, which makes Cargar dispose this form.
    ''' </summary>
    Private Function BuscarClientes() As Boolean
        Dim mCancelado As Boolean = False
        Call AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.SeleccionarClienteProveedor, Me.Empresa, 0, 0, AddressOf ctlInteresados_Seleccionados, True, 1, String.Empty, Nothing, 0, mCancelado, String.Empty, String.Empty, AppGlobals.MainForm, Nothing, False)

        'Vamos a cargar la ficha
        If Me.mIndiceCliente = 0 Then
            If Me.mFormASubir IsNot Nothing Then
                Me.mFormASubir.Show() : Me.mFormASubir.Activate() : Me.mFormASubir = Nothing
            End If
            mCancelado = True
        End If
        Return Not mCancelado
    End Function

    Private Sub ctlInteresados_Seleccionados(ByVal mIndice As Long, ByVal Identidad As Integer, ByVal Recepcion As Collection, ByRef Cancelado As Boolean)
        ' An empty selection counts as cancelled. Only the first selected item is used.
        If Recepcion.Count = 0 Then Cancelado = True : Exit Sub
        If Cancelado Then Exit Sub

        Dim Valores As celValores = Recepcion(1)
        'Abrimos la ficha
        Select Case Identidad
            ' Only identity 1 is handled. Any other identity leaves the client unset, so
            ' BuscarClientes treats the choice as cancelled.
            Case 1
                Me.mFormASubir = AppGlobals.ShowExistingForm(0, Me.Name, Me.Empresa, Valores.Indice)
                If Me.mFormASubir Is Nothing Then
                    Me.mIndiceCliente = Valores.Indice
                    Me.mTipoInteresado = dcTipoObjeto.Cliente
                End If

        End Select
    End Sub

    ''' <summary>
    ''' The user index is kept in the Tag of ctlMsg.ctlRelacionado. The getter returns 0 and the
    ''' setter does nothing until the form is loaded. Setting it also shows that user's name in the
    ''' control.
    ''' </summary>
    Public Property IndiceUsuario() As Long
        Get
            If Not Me.Cargado Then Return 0
            Return Me.ctlMsg.ctlRelacionado.Tag
        End Get
        Set(ByVal value As Long)
            If Not Me.Cargado Then Exit Property
            Me.ctlMsg.ctlRelacionado.Tag = value
            Me.ctlMsg.ctlRelacionado.Text = AppGlobals.Variables.MostrarNombreUsuario(AppGlobals.Connection, value)
        End Set
    End Property
    
#End Region

    Public Overrides ReadOnly Property Nombre() As String
        Get
            ' This fixed name is also passed as the screen reference when DatosPredeterminados
            ' builds the related-object button text.
            Return "Nota Mensaje"
        End Get
    End Property

#Region " Formularios - Objetos Relacionados "

    ''' <summary>
    ''' Expects the RELACIONES query to return at least one row for the related index. The Integer
    ''' TIPO value is converted to the enum through a local variable. Types outside the five listed
    ''' open nothing.
    ''' </summary>
    Private Sub mSubirFichaRelacionado()
        Dim mTipoObjetoRelacionable As dcTipoObjeto
        Using tbRelacion As DataTable = AppGlobals.Connection.Consultar("SELECT TIPO FROM RELACIONES WHERE ID=" & Me.mIndiceObjetoRelacionar, True)
            With tbRelacion.Rows(0)
                Dim mTipo As Integer = .Item("TIPO")
                mTipoObjetoRelacionable = mTipo
            End With
        End Using
        Select Case mTipoObjetoRelacionable
            Case dcTipoObjeto.Evento : AppGlobals.OpenFormByName(StringTable.GetString(-943669363), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjetoRelacionable, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.Consecucion : AppGlobals.OpenFormByName(StringTable.GetString(-943669360), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjetoRelacionable, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.Oportunidad : AppGlobals.OpenFormByName(StringTable.GetString(-943662044), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjetoRelacionable, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.Patente : AppGlobals.OpenFormByName(StringTable.GetString(-943669337), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjetoRelacionable, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.CanalInternet : AppGlobals.OpenFormByName(StringTable.GetString(-943669297), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjetoRelacionable, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select
    End Sub

    Private Sub mSubirFichaLineaFlujoTrabajoRelacionada()
        Dim mTipoObjeto As dcTipoObjeto
        Dim mIndiceLineaFlujoTrabajo As Long
        Dim mIndiceObjeto As Long
        ' TIPO, the workflow line and the object index come from a single RELACIONES row, so at
        ' least one row must exist.
        Using tbLineaFlujoTrabajo As DataTable = AppGlobals.Connection.Consultar("SELECT TIPO,ID,LINEA_FLUJO_TRABAJO FROM RELACIONES WHERE ID=" & Me.mIndiceObjetoRelacionar, True)
            With tbLineaFlujoTrabajo.Rows(0)
                Dim mTipo As Integer = .Item("TIPO")
                mTipoObjeto = mTipo
                mIndiceLineaFlujoTrabajo = .Item(StringTable.GetString(-943714588))
                Dim mIndiceRelacion As Long = .Item(StringTable.GetString(-943703066))
                mIndiceObjeto = .Item(StringTable.GetString(-943716875))
            End With
        End Using

        Select Case mTipoObjeto
            Case dcTipoObjeto.ActividadCliente : AppGlobals.OpenFormByName(StringTable.GetString(-943663166), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.OportunidadCliente : AppGlobals.OpenFormByName(StringTable.GetString(-943674854), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.OfertaCliente : AppGlobals.OpenFormByName(StringTable.GetString(-943717149), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.PresupuestoCliente : AppGlobals.OpenFormByName(StringTable.GetString(-943663126), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            ' An order with no workflow line opens its own form with the object index. With a
            ' workflow line, the workflow form opens with mode 2, the line index and the Cliente
            ' owner type.
            Case dcTipoObjeto.PedidoCliente
                If mIndiceLineaFlujoTrabajo = 0 Then
                    AppGlobals.OpenFormByName(StringTable.GetString(-943674845), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringTable.GetString(-943663568), Me.Empresa, Me.mIndiceObjetoRelacionar, 2, mIndiceLineaFlujoTrabajo, 0, 0, dcTipoObjeto.Cliente, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                End If
            Case dcTipoObjeto.ContratoCliente : AppGlobals.OpenFormByName(StringTable.GetString(-943663459), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            ' Incidents and claims pass 0 where the other types pass the object index.
            Case dcTipoObjeto.IncidenciaCliente : AppGlobals.OpenFormByName(StringTable.GetString(-943663119), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.ReclamacionCliente : AppGlobals.OpenFormByName(StringTable.GetString(-943663479), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, 0, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            ' Credit notes, invoices and delivery notes go to the workflow form only when a line
            ' exists, and also pass the object index. Otherwise they use the general document form
            ' that receipts use as well.
            Case dcTipoObjeto.AbonoCliente, dcTipoObjeto.FacturaCliente, dcTipoObjeto.AlbaranCliente
                If mIndiceLineaFlujoTrabajo > 0 Then
                    AppGlobals.OpenFormByName(StringTable.GetString(-943663568), Me.Empresa, Me.mIndiceObjetoRelacionar, 2, mIndiceLineaFlujoTrabajo, mIndiceObjeto, 0, dcTipoObjeto.Cliente, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringTable.GetString(-943663528), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                End If
            Case dcTipoObjeto.ReciboCliente : AppGlobals.OpenFormByName(StringTable.GetString(-943663528), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.SolicitudProveedor : AppGlobals.OpenFormByName(StringTable.GetString(-943664856), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            ' Supplier documents follow the same pattern as client documents, but with mode 3 and
            ' the Proveedor owner type.
            Case dcTipoObjeto.PedidoProveedor
                If mIndiceLineaFlujoTrabajo = 0 Then
                    AppGlobals.OpenFormByName(StringTable.GetString(-943664848), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringTable.GetString(-943664790), Me.Empresa, Me.mIndiceObjetoRelacionar, 3, mIndiceLineaFlujoTrabajo, 0, 0, dcTipoObjeto.Proveedor, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                End If
            Case dcTipoObjeto.ContratoProveedor : AppGlobals.OpenFormByName(StringTable.GetString(-943664827), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.FacturaProveedor, dcTipoObjeto.AbonoProveedor, dcTipoObjeto.AlbaranProveedor
                If mIndiceLineaFlujoTrabajo > 0 Then
                    AppGlobals.OpenFormByName(StringTable.GetString(-943664790), Me.Empresa, Me.mIndiceObjetoRelacionar, 3, mIndiceLineaFlujoTrabajo, mIndiceObjeto, 0, dcTipoObjeto.Proveedor, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                Else
                    AppGlobals.OpenFormByName(StringTable.GetString(-943663528), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
                End If
            Case dcTipoObjeto.ReciboProveedor : AppGlobals.OpenFormByName(StringTable.GetString(-943663528), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.PedidoAlmacen : AppGlobals.OpenFormByName(StringTable.GetString(-943661954), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            Case dcTipoObjeto.AlbaranAlmacen : AppGlobals.OpenFormByName(StringTable.GetString(-943661950), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
            ' Types that match no case open nothing.
            Case dcTipoObjeto.InventarioAlmacen : AppGlobals.OpenFormByName(StringTable.GetString(-943661929), Me.Empresa, Me.mIndiceObjetoRelacionar, mTipoObjeto, 0, mIndiceObjeto, 0, Me.TipoObjetoPropietario, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Revision index held by ctlMsg, read by Cancelar and FichasGuardado.
    ''' </summary>
    Public ReadOnly Property IndiceRevision() As Long
        Get
            Return Me.ctlMsg.IndiceRevision
        End Get
    End Property

    Protected Overrides Sub Modificar(ByVal IndiceContenido As Long)
        ' Only the user stored as creator in ctlMsg.ctlCreador.Tag may edit. For anyone else the
        ' request is ignored, and neither ctlMsg nor the base form enters edit mode.
        If CLng(Me.ctlMsg.ctlCreador.Tag) <> LicenseManager.CurrentUser.ID Then Exit Sub
        Me.ctlMsg.Modificar()
        MyBase.Modificar(IndiceContenido)
    End Sub

    Private Sub mSubirFichaCampana()
        ' Passes the related index together with the current client index.
        AppGlobals.OpenFormByName(StringTable.GetString(-943717178), Me.Empresa, Me.mIndiceObjetoRelacionar, Me.mIndiceCliente, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Private Sub mSubirFichaPrograma()
        AppGlobals.OpenFormByName(StringTable.GetString(-943663506), Me.Empresa, Me.mIndiceObjetoRelacionar, Me.mIndiceCliente, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
    End Sub

    Private Sub mSubirFichaGestores()
        ' The query is built by appending the related index. A value read from the first row
        ' becomes the record index for the same form that mSubirFichaPrograma opens, so at least
        ' one row must exist.
        Using tbGestor As DataTable = AppGlobals.Connection.Consultar(StringTable.GetString(-943661894) & Me.mIndiceObjetoRelacionar, True)
            AppGlobals.OpenFormByName(StringTable.GetString(-943663506), Me.Empresa, CLng(tbGestor.Rows(0)(StringTable.GetString(-943699579))), Me.mIndiceCliente, 0, 0, 0, 0, Nothing, Nothing, Nothing, Nothing, False, 0, 0, 0)
        End Using
    End Sub

#End Region
End Class
