' Loads, shows and saves one service-provider record whose kind (service, membership, storage or
' fuel) comes from Opcion1. Cargar fixes that kind and builds the shared toolbar, panels and grids
' once. FichaClick then runs ConfigurarBotones and ConfigurarControles for the chosen content
' index. ConfigurarControles either clears the inputs for a new record or reads
' cfgProveedoresServicios and cfgRelacionProveedores, then locks the index in GetRecordList so the
' data is read only once. Guardar validates the record and wraps SaveProviderService in a named
' SQL transaction.
Imports DrataLor.Estructuras

Partial Public Class frmProveedorServicio
    Inherits ClaveCFG.frmDatos
    
    ''' <summary>
    ''' WithEvents lets handlers elsewhere in this partial class bind to these controls with Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents _captureButton As System.Windows.Forms.Button
    Friend WithEvents _captureLabel As System.Windows.Forms.Label
    Friend WithEvents _photoCapture As objCaptura.Captura
    Friend WithEvents _photoLabel As System.Windows.Forms.Label
    Friend WithEvents _activeCheckBox As System.Windows.Forms.CheckBox
    
    ''' <summary>
    ''' ServiceType must be set before ConfigurarBotones(0), because that call uses it to build the
    ''' window title and pick which panels to show; Opcion2 only goes to the base class.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)

        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)
        
        FormManager.Variables.MostrarDatosEmpresa(FormManager.Connection, _company, Empresa, False)

        ' The cast does not check the value, so a number that matches none of the four kinds shows
        ' no kind-specific panel, because the Select below has no Case Else.
        ServiceType = CType(Opcion1, srTipoProveedorServicio)
        
        Call ConfigurarBotones(0)

        Call TerminarCarga()

    End Sub

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)

        ' Cargando stays True while buttons and controls are rebuilt and is set back to False
        ' before the base handler runs.
        Cargando = True

        Call ConfigurarBotones(IndiceContenido)

        Call ConfigurarControles(IndiceContenido)
            
        Select Case IndiceContenido

            ' Only content index 1 moves focus; the requests go in turn to the first input of each
            ' kind's panel.
            Case 1
                FormManager.Functions.DarFoco(txtIdentificador, False)
                FormManager.Functions.DarFoco(GetTextBox3, False)
                GetCustomerCode1.DarFoco()
                FormManager.Functions.DarFoco(GetTextBox5, False)
                FormManager.Functions.DarFoco(GetTextBox8, False)

        End Select

        ' SendToBack puts the toolbar last in the z-order, which WinForms also uses as the order
        ' for docking layout.
        Me.GetToolStrip1.SendToBack()

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)

    End Sub

    ''' <summary>
    ''' Index 0 does the one-time setup of toolbar, panels, pickers and grids. Any other index only
    ''' enables its GetRecordList entry, and does nothing if the entry is already enabled.
    ''' </summary>
    Private Sub ConfigurarBotones(ByVal IndiceContenido As Long)

        If IndiceContenido = 0 Then

            GetButton2.Image = FormManager.Functions.IconosGeneral.Images("cliente.png")
            GetButton1.Image = FormManager.Functions.IconosGeneral.Images("producto.png")
            Call BotonGeneral(Me.GetToolStrip1)
            
            ' The entry is added only when the list is empty, so a second call with index 0 does
            ' not add a duplicate entry 1.
            If GetRecordList.GetItemCount() = 0 Then Call AgregarMenuConfig("Conceptos", 1, 1)
  
            ' Each kind's panel has its own customer picker, and all three are started against the
            ' same company with the customer object type.
            GetCustomerCode1.Iniciar(FormManager.Connection, My.Application.Info, Empresa, dcTipoObjeto.dcCliente, False, False)
            GetCustomerCode1.MostrarRazonSocial = True
            GetCustomerCode2.Iniciar(FormManager.Connection, My.Application.Info, Empresa, dcTipoObjeto.dcCliente, False, False)
            GetCustomerCode2.MostrarRazonSocial = True
            GetCustomerCode3.Iniciar(FormManager.Connection, My.Application.Info, Empresa, dcTipoObjeto.dcCliente, False, False)
            GetCustomerCode3.MostrarRazonSocial = True

            Me.Text = FormManager.Languages.MensajePantallaReferencia(Me.Nombre, StringResolver.Decode(-2072618876), CInt(ServiceType), "")

            FormManager.AddSeparator(Me.GetToolStrip1, StringResolver.Decode(-2072589359))
            ' The save button sends button id 1 to BarraBotonClick.
            FormManager.AddToolStripButton(Me.Nombre, Me.GetToolStrip1, "Guardar", 1, "", "", 0, AddressOf Me.BarraBotonClick, 1)
                        
            ' Panel7 is shared by the membership, storage and fuel kinds, and the service kind
            ' shows only Panel4.
            Select Case ServiceType
                
                Case srTipoProveedorServicio.Servicio
                    GetPanel4.Show()
                    
                Case srTipoProveedorServicio.Membresia
                    GetPanel3.Show()
                    GetPanel7.Show()

                Case srTipoProveedorServicio.Almacenamiento
                    GetPanel6.Show()
                    GetPanel7.Show()
                    
                Case srTipoProveedorServicio.Combustible
                    GetPanel7.Show()
                    GetPanel8.Show()
                    
            End Select

            With GetCapture1
                ' Iniciar runs only once per grid. Columns are added only while the grid has none,
                ' so repeat setup does not double them. Redraw is turned off while columns are
                ' added.
                If Not .Cargado Then .Iniciar(My.Application.Info, SessionManager.LicenseLevel, FormManager.Variables.FuenteReporteNormal, FormManager.Variables.FuenteReporteTitulo, 0)
                If .TotalColumnas() = 0 Then
                    .Dibujar = False
                    ' Concepto is read-only and Nombre is editable, with widths of 250 and 300.
                    .AgregarColumna("Concepto", StringResolver.Decode(-2072589783), 250, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.NoEditable, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
                    .AgregarColumna("Nombre", StringResolver.Decode(-2072589802), 300, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Editable, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
                    .Dibujar = True
                End If
            End With

            ' The second grid gets the same two-column layout as the first.
            With GetCapture2()
                If Not .Cargado Then .Iniciar(My.Application.Info, SessionManager.LicenseLevel, FormManager.Variables.FuenteReporteNormal, FormManager.Variables.FuenteReporteTitulo, 0)
                If .TotalColumnas() = 0 Then
                    .Dibujar = False
                    .AgregarColumna("Concepto", StringResolver.Decode(-2072589783), 250, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.NoEditable, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
                    .AgregarColumna("Nombre", StringResolver.Decode(-2072589802), 300, objCaptura.Captura.celTipoCampo.Texto, objCaptura.Captura.celEditable.Editable, 0, HorizontalAlignment.Left, objCaptura.Captura.celOpcional.Opcional, 0)
                    .Dibujar = True
                End If
            End With

            ' Save starts hidden. The new-record branch of ConfigurarControles turns it back on.
            Call MostrarGuardar(False)
                        
        Else

            If GetRecordList.IsEnabledById(IndiceContenido) Then Exit Sub

            GetRecordList.SetEnabledById(IndiceContenido, True)

        End If


    End Sub

    Private Sub ConfigurarControles(ByVal IndiceContenido As Long)

        ' A locked index has already been loaded, so repeat tab clicks keep any edits made on
        ' screen.
        If GetRecordList.IsLockedById(IndiceContenido) Then Exit Sub

        ' For a new record, entry 1 is always the one enabled, unflagged and locked, whatever
        ' index was clicked.
        If Nuevo Then

            Me.GetCustomerCode1.IndiceCliente = 0
            Me.GetCustomerCode2.IndiceCliente = 0
            Me.GetCustomerCode3.IndiceCliente = 0
            
            Call ConfigurarBotones(1)
            
            ' Clearing Tag removes any identifier value kept from a previously loaded record.
            txtIdentificador.Tag = Nothing

            Select Case ServiceType
             
                Case srTipoProveedorServicio.Servicio
                    GetTextBox2.Text = StringResolver.Decode(-2072589699)
            End Select

            GetRecordList.SetFlaggedById(1, False)
            GetRecordList.SetLockedById(1, True)
            Me.MostrarGuardar(True)

        Else

            Select Case IndiceContenido

                Case 1
                    
                    ' CargarCamposVentana fills the bound fields from the row keyed by Indice.
                    ' Rows(0) then needs that row to exist, and an empty result raises an error
                    ' here.
                    Using dtbDatos As DataTable = FormManager.Connection.Consultar("Select * From cfgProveedoresServicios Where Indice = " & Indice, True)

                        FormManager.Connection.CargarCamposVentana(Me, Campos, dtbDatos, "Indice", False)

                        With dtbDatos.Rows(0)

                            ' The same columns hold different things per kind. For example, Numero
                            ' goes to TextBox5 for storage but to TextBox8 for fuel, and Calle
                            ' goes to TextBox6 or TextBox9. RFC is passed through
                            ' SessionManager.DecodeText for storage and fuel, but shown as stored
                            ' for the service kind.
                            Select Case ServiceType
                                
                                Case srTipoProveedorServicio.Servicio
                                    
                                    Me.GetCustomerCode1.IndiceCliente = .Item("IndiceProveedor")
                                    Me.GetTradeNameTextBox().Text = .Item("RFC")
                                
                                Case srTipoProveedorServicio.Membresia
                                    
                                    ' Here Clave is treated as a user index and shown as that
                                    ' user's name.
                                    Me.GetLabel5.Text = FormManager.Variables.MostrarNombreUsuario(FormManager.Connection, CLng(.Item("Clave")))
                                    AccessBytes = New Byte() {0}

                                Case srTipoProveedorServicio.Almacenamiento
                                    
                                    Me.GetTextBox4.Text = SessionManager.DecodeText(CStr(.Item("RFC")))
                                    Me.GetTextBox6.Text = .Item("Calle")
                                    Me.GetTextBox5.Text = .Item("Numero")
                                    Me.GetTextBox7.Text = .Item("Sucursal")
                                    ' The button keeps the workflow index in Tag and shows the
                                    ' workflow's name as its text.
                                    Me.GetButton4.Tag = CLng(.Item("IndiceFlujoTrabajo"))
                                    Me.GetButton4.Text = FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, CLng(.Item("IndiceFlujoTrabajo")))
                                    Me.GetCustomerCode2.IndiceCliente = .Item("IndiceProveedor")

                                Case srTipoProveedorServicio.Combustible

                                    Me.GetTextBox8.Text = .Item("Numero")
                                    Me.GetTextBox9.Text = .Item("Calle")
                                    Me.GetAgentNameTextBox().Text = SessionManager.DecodeText(CStr(.Item("RFC")))
                                    Me.GetButton5.Tag = CLng(.Item("IndiceFlujoTrabajo"))
                                    Me.GetButton5.Text = FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, CLng(.Item("IndiceFlujoTrabajo")))
                                    Me.GetCustomerCode3.IndiceCliente = .Item("IndiceProveedor")
                            End Select

                        End With

                    End Using

                    ' The relation queries share one filter on IndiceTabla and ServiceType, plus
                    ' fixed numbers. Only the last number (51, 55 or 56) differs, and it picks
                    ' which set of lines is loaded.
                    Select Case ServiceType

                        Case srTipoProveedorServicio.Servicio
                            ' The list is cleared first so that reloading does not append
                            ' duplicates.
                            Me.GetListView1.Items.Clear()

                            Using dtbTabla As DataTable = FormManager.Connection.Consultar("Select * From cfgRelacionProveedores as Relacion " & _
                                                            "Inner Join cfgServicios as Servicios on Relacion.Clave = Servicios.Indice " & _
                                                            "Where Relacion.IndiceTabla = " & Indice & StringResolver.Decode(-2072622810) & ServiceType & _
                                                            StringResolver.Decode(-2072622838) & 16 & StringResolver.Decode(-2072622722) & 51 & StringResolver.Decode(-2072622750), True)

                                For Each rowLinea As DataRow In dtbTabla.Rows

                                    Dim lvItem As New ListViewItem

                                    With lvItem

                                        .Text = rowLinea.Item(StringResolver.Decode(-2072614497))
                                        ' Tag keeps Clave as a Long, and Name adds a fixed prefix
                                        ' to Clave so that each item has a key-based name.
                                        .Tag = CLng(rowLinea.Item("Clave"))
                                        .Name = StringResolver.Decode(-2072622682) & rowLinea.Item("Clave")
                                    End With

                                    Me.GetListView1.Items.Add(lvItem)

                                Next

                            End Using

                        Case srTipoProveedorServicio.Combustible

                            ' Clearing before refilling keeps a reload from doubling the lines,
                            ' and redraw is paused while rows are added.
                            Me.GetCapture1.BorrarLineas(False)

                            Using dtbTabla2 As DataTable = FormManager.Connection.Consultar("Select * From cfgRelacionProveedores Where IndiceTabla = " & Indice & StringResolver.Decode(-2072622810) & ServiceType & _
                                                            StringResolver.Decode(-2072622838) & 16 & StringResolver.Decode(-2072622722) & 55 & StringResolver.Decode(-2072622750), True)

                                Me.GetCapture1.Dibujar = False

                                For Each rowLinea As DataRow In dtbTabla2.Rows

                                    ' Each line is keyed by Clave. Nombre shows the workflow name,
                                    ' and the row's Control value is stored as extra data on
                                    ' Concepto.
                                    With Me.GetCapture1.AgregarLinea(CLng(rowLinea.Item("Clave")), False, Nothing, False, 0)

                                        .Valor("Nombre") = FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, CLng(rowLinea.Item("Clave")))
                                        .Valor("Concepto") = StringResolver.Decode(-2072591019)
                                        .Adicional("Concepto") = CLng(rowLinea.Item("Control"))

                                    End With

                                Next

                                Me.GetCapture1.Dibujar = True

                            End Using

                            Me.GetCapture2().BorrarLineas(False)

                            Using dtbTabla3 As DataTable = FormManager.Connection.Consultar("Select * From cfgRelacionProveedores Where IndiceTabla = " & Indice & StringResolver.Decode(-2072622810) & ServiceType & _
                                                            StringResolver.Decode(-2072622838) & 16 & StringResolver.Decode(-2072622722) & 56 & StringResolver.Decode(-2072622750), True)

                                Me.GetCapture2().Dibujar = False

                                For Each rowLinea As DataRow In dtbTabla3.Rows

                                    With Me.GetCapture2().AgregarLinea(CLng(rowLinea.Item("Clave")), False, Nothing, False, 0)

                                        ' Negative keys are special entries. Only -1 gets a fixed
                                        ' name, and any other negative key leaves Nombre unset. A
                                        ' positive key such as 7 shows the result of
                                        ' MostrarNombreActividad for 7.
                                        If CInt(rowLinea.Item("Clave")) < 0 Then
                                            Select Case CInt(rowLinea.Item("Clave"))
                                                Case -1
                                                    .Valor("Nombre") = StringResolver.Decode(-2072590924)
                                            End Select
                                        Else
                                            .Valor("Nombre") = FormManager.Variables.MostrarNombreActividad(FormManager.Connection, CLng(rowLinea.Item("Clave")))
                                        End If

                                        .Valor("Concepto") = StringResolver.Decode(-2072591019)
                                        .Adicional("Concepto") = CLng(rowLinea.Item("Control"))

                                    End With

                                Next

                                Me.GetCapture2().Dibujar = True

                            End Using
                            
                            ' This runs only after both fuel grids have been filled.
                            Call ApplyCaptureLines()

                    End Select

            End Select

            ' After the load, the index is unflagged and locked so the next click on the tab does
            ' not read the database again.
            GetRecordList.SetFlaggedById(IndiceContenido, False)
            GetRecordList.SetLockedById(IndiceContenido, True)

        End If


    End Sub

    ''' <summary>
    ''' Returns False without saving a new record until entry 1 is flagged, and also when validation
    ''' fails. Validation runs before the transaction opens, so a rejected record never starts one.
    ''' </summary>
    Protected Overrides Function Guardar() As Boolean

        If Nuevo And Not GetRecordList.IsFlaggedById(1) Then Return False

        If ValidateBeforeAction(1) = False Then Return False

        ' The named transaction is opened with raw commands on the same connection, so
        ' SaveProviderService's writes are either all committed or all rolled back.
        FormManager.Connection.Ejecutar("Begin Tran Proceso", False)

        If SaveProviderService(1) = False Then

            FormManager.Connection.Ejecutar("Rollback Tran Proceso", False)

            Return False

        End If

        FormManager.Connection.Ejecutar("Commit Tran Proceso", False)

        ' Once the first save succeeds, the form stops being new and is registered again under
        ' Empresa and Indice.
        If Nuevo Then
            Nuevo = False
            FormManager.RekeyForm(Me.Name, Empresa, Indice, 0)
        End If

        ' The flag is cleared and Save is hidden until further changes.
        GetRecordList.SetFlaggedById(1, False)

        Call MostrarGuardar(False)

        Return True

    End Function

End Class
