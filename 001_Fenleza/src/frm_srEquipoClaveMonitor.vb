' Lets the user swap the monitor linked to one equipment record for another monitor of the same
' type. LoadContext must run first: it stores the owning control and both ids, builds the toolbar,
' then reads the current monitor to fill the labels and text box and to remember its type. The
' search button opens a monitor selection, and ResultadoBusqueda records the pick and sets
' HayDatos. The Buscar toolbar button runs Aceptar, which rewrites the link only if a pick was
' made, reloads the owner's rows and closes.
Imports DrataLor.Estructuras
Imports DrataLor.clsGeneral

Public Class frm_srEquipoClaveMonitor
    ''' <summary>
    ''' IdDato keeps the originally linked monitor, while accIDMonitor starts equal to it and is
    ''' replaced by the chosen monitor.
    ''' </summary>
    Private IdDato As Long = 0
    Private accClase As EquipmentMonitorControl
    Private accIDEquipo, accIDMonitor, accIDTipoMonitor As Long
    ''' <summary>
    ''' Becomes True only when a search result arrives, so closing without picking changes nothing.
    ''' </summary>
    Private HayDatos As Boolean = False

    Friend Sub LoadContext(ByVal Clase As EquipmentMonitorControl, ByVal IDEquipo As Long, ByVal IDMonitor As Long)
        IdDato = IDMonitor
        accClase = Clase
        accIDEquipo = IDEquipo
        CargarBarraBotones()
        Me.DatosVariables()
    End Sub

    Private Sub CargarBarraBotones()
        Dim Titulo As String
        With AppGlobals.Languages
            .CargarOpcionesVentana(Me, DrataLor.clsIdiomas.TIPOVENTANA.Venta_mantenedor, Me.Nombre, False, True)

            Call AppGlobals.AddToolStripSeparator(BarraHerramientas1, "BOTON_GRIS", "")

            ' Grupo Edicion
            Titulo = ""
            Call AppGlobals.AddToolStripButton(Titulo, BarraHerramientas1, "Buscar", 6, "Buscar", "", 0, AddressOf BarraBotonClick, "", 1)

            ' Grupo Funciones ventana
            Call AppGlobals.AddToolStripSeparator(BarraHerramientas1, "REG_MANTENEDOR", "")

            Call AppGlobals.AddToolStripButton("", BarraHerramientas1, "Salir", 7, "Salir", "", 0, AddressOf BarraBotonClick, "", 1)
        End With
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_srEquipoClaveMonitor"
        End Get
    End Property

#Region "BARRA HERRAMIENTAS"
    ''' <summary>
    ''' Dispatches on the item Name given to AddToolStripButton; any other name does nothing.
    ''' </summary>
    Protected Sub BarraBotonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Obtiene parametros del resultado del Menu de la barra de herramientas
        Dim Cmd As String = CType(sender, ToolStripItem).Name

        Select Case Cmd
            Case "Buscar" : Call Aceptar()
            Case "Salir" : Me.Close()
        End Select
    End Sub
#End Region

#Region "BOTONES BUSCAR"
    Private Sub accBoton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles accBoton.Click
        Call TrasladarDatos("Retorno")
    End Sub
#End Region

    Private Sub TrasladarDatos(ByVal Origen As String)
        Dim Param As New Collection

        With AppGlobals.General
            Select Case Origen
                Case "Retorno"
                    ' Monitor
                    .SeleccionGeneral(AddressOf GeneralHabilitado, tsgTipoSeleccion.eMonitor, accIDEquipo, 0, accIDMonitor, AddressOf ResultadoBusqueda, True, 1, "IdTipoMonitor = " & accIDTipoMonitor, Nothing, 0, False, txt_Dato.Text, "", Me, Nothing, False)
            End Select
        End With

        While Param.Count > 0
            Call CType(Param.Item(Param.Count), celValores).Dispose()
            Call Param.Remove(Param.Count)
        End While
    End Sub

    Public Sub GeneralHabilitado(ByVal Valor As Boolean)
        ' The form may already be closed when this is called back, so a disposed form is left
        ' alone.
        If Me.IsDisposed Then Exit Sub
        Me.Panel1.Enabled = Valor
        If Not BarraHerramientas1 Is Nothing Then BarraHerramientas1.Enabled = Valor
        If Valor Then Me.Activate()
    End Sub

    Private Sub ResultadoBusqueda(ByVal IdClase As Long, ByVal Busqueda As Integer, ByVal ColumnasDevueltas As Collection, ByRef AccionExterna As Boolean)
        Dim Valores As celValores

        ' An empty result keeps the previous state; only the first returned row is used, its
        ' Indice as the id and column 2 as the shown text.
        If ColumnasDevueltas.Count = 0 Then Exit Sub
        Valores = ColumnasDevueltas.Item(1)

        Select Case Busqueda
            Case tsgTipoSeleccion.eMonitor
                accIDMonitor = Valores.Indice
                txt_Dato.Text = Valores.ColN(2)

                HayDatos = True
        End Select
        Valores = Nothing
    End Sub

    Private Sub Aceptar()
        ' The old pair is deleted before the new one is inserted, so the equipment does not end up
        ' linked to both monitors.
        If HayDatos Then
            'MPV410-861 10/08/2017
            'SOBREESCRIBIR MONITOR DEL EQUIPO
            AppGlobals.Connection.Ejecutar("DELETE Sr_Monitor_Equipo WHERE IdMonitor = " & IdDato & " AND IdEquipo = " & accIDEquipo, False)
            AppGlobals.Connection.Ejecutar("INSERT INTO Sr_Monitor_Equipo (IdMonitor, IdEquipo)" & _
                        " SELECT " & accIDMonitor & ", " & accIDEquipo, False)

            'Llama a la sobrecarga para recargar la grilla desde el formulario que quedo seleccionado
            accClase.ReloadRows(False)

            Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub DatosVariables()
        Const SqlPlanta As String = "Select NombreMonitor, DireccionMonitor, Monitor.IdMonitor, Monitor.IdTipoMonitor From Monitor Where Monitor.IdMonitor = "
        Dim FilaPlanta As DataRow

        Using dtbPlanta As DataTable = AppGlobals.Connection.Consultar(SqlPlanta & CStr(IdDato), True)
            ' Assumes the monitor exists; an empty table makes Rows(0) throw.
            FilaPlanta = dtbPlanta.Rows(0)
            With FilaPlanta
                accIDTipoMonitor = CLng(FilaPlanta("IdTipoMonitor"))
                accIDMonitor = CLng(FilaPlanta("IdMonitor"))

                If Not FilaPlanta.IsNull("DireccionMonitor") Then txt_Dato.Text = CStr(FilaPlanta("DireccionMonitor"))
                Label7.Text = CStr(FilaPlanta("NombreMonitor"))
                Label6.Text = CStr(FilaPlanta("IdMonitor"))
            End With
            FilaPlanta = Nothing
        End Using

        ' Filling the fields from the database is not a user choice, so the flag is cleared after
        ' loading.
        HayDatos = False
    End Sub

End Class
