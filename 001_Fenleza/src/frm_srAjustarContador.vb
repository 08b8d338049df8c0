' Dialog that replaces the reading of one counter. LoadCounter fills the fields from
' srCatHistAjusteContador. The Aceptar toolbar button checks the typed value, writes it to
' srCatContador, reorders the counters and logs the change.
Partial Public Class frm_srAjustarContador
    ''' <summary>
    ''' Key of the counter being adjusted. Every query and update in the form filters on it.
    ''' </summary>
    Private mlngIdSrContador As Long
    Private mlngIdActivo As Long
    Private mlngIdInstalacion As Long
    Private mbytTipoContador As Byte
    Private mdtmFecha As Date
    Private mOSrTipoContador As DrataLor.Estructuras.srTipoContadorAplicado
    ''' <summary>
    ''' The three log fields are set by CargarInformacion and used only when Aceptar writes the log
    ''' entry.
    ''' </summary>
    Private mlngIdEmpleadoBitacora As Long
    Private mstrMotivoBitacora As String
    Private mlngIdSubOperacionBitacora As Long

#Region " Propiedades "

    Public ReadOnly Property Nombre() As String
        Get
            Return "frm_srAjustarContador"
        End Get
    End Property

#End Region

#Region " Funcionalidad "

    ''' <summary>
    ''' Entry point for callers. The id must be stored before CargarInformacion, which builds its
    ''' query from it.
    ''' </summary>
    Friend Sub LoadCounter(ByVal IdSrContador As Long)

        mlngIdSrContador = IdSrContador

        InicializarForma()

        'Cargar información
        CargarInformacion()

    End Sub

#End Region

#Region " Outlook Bar "

    Private Sub InicializarForma()

        ' Las opciones de la barra se heredaran a las que se 
        ' configuraron para esta ventana. El metodo CargarOpcionesVentana se 
        ' debe ejecutarse antes que cualquier otro para mantener la funcionalidad 
        ' que hereda.

        Dim arrConfiguracion As Collection

        AppGlobals.Languages.CargarOpcionesVentana(Me, 1, Me.Nombre, False, True, arrConfiguracion, False, Nothing)

        Me.Text = AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Titulo", 1, String.Empty)

        'A: Aceptar o grabar
        AppGlobals.AddToolStripSeparator(Me.bstrBarra, "Separador1", String.Empty)
        ' The names "Aceptar" and "Cancelar" are the keys that btnBoton_Click matches on, so
        ' renaming them here breaks the routing.
        AppGlobals.AddToolStripButton(String.Empty, Me.bstrBarra, "Aceptar", 6, "Aceptar", String.Empty, 0, New EventHandler(AddressOf btnBoton_Click), String.Empty, 1)

        'X: Salir o negar
        AppGlobals.AddToolStripSeparator(Me.bstrBarra, "Separador2", String.Empty)
        AppGlobals.AddToolStripButton(String.Empty, Me.bstrBarra, "Cancelar", 7, "Cancelar", String.Empty, 0, New EventHandler(AddressOf btnBoton_Click), String.Empty, 1)

    End Sub

    ''' <summary>
    ''' Shared handler for both toolbar buttons, chosen by the item's Name. Any other name does
    ''' nothing.
    ''' </summary>
    Private Sub btnBoton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case DirectCast(sender, ToolStripItem).Name
            Case "Aceptar"
                Call Aceptar()
            Case "Cancelar"
                ' Setting DialogResult closes the modal form. Aceptar sets OK only at its end, so
                ' its early exits leave the form open.
                Me.DialogResult = DialogResult.Cancel
        End Select
    End Sub

#End Region

    Private Sub CargarInformacion()

        Using tblContador As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM srCatHistAjusteContador WHERE idsrcontador = " & CStr(mlngIdSrContador), True)
            ' Rows(0) needs at least one history row for this counter, or it throws. Only the
            ' first row is read.
            With tblContador.Rows(0)
                Me.mlngIdInstalacion = CLng(.Item("IdInstalacion"))
                Me.mlngIdActivo = CLng(.Item("IdActivo"))
                Me.txtValorAnterior.Text = AppGlobals.Functions.Formato(.Item("lectanterior"), DrataLor.Estructuras.tvTipoCampo.Numerico, 0, True, False)
                Me.mbytTipoContador = CByte(.Item("TipoContador"))
                Me.mdtmFecha = CDate(.Item("Fecha"))
                Me.mOSrTipoContador = CByte(.Item("srTipoContador"))
                Me.mlngIdEmpleadoBitacora = CLng(.Item("IdEmpleado"))
                Me.mstrMotivoBitacora = CStr(.Item("CodigoMotivo"))
                Me.mlngIdSubOperacionBitacora = CLng(.Item("IdBitacoraSubOperacion"))
            End With
        End Using

    End Sub

    Private Sub Aceptar()

        ' Val keeps the leading number and drops the rest, so "12abc" becomes "12" and empty or
        ' non-numeric text becomes "0". This lets the CDec below succeed.
        Me.txtNuevoValor.Text = CStr(Val(Me.txtNuevoValor.Text))

        Dim decValorActualizado As Decimal = CDec(Me.txtNuevoValor.Text)

        'Si el ajuste es mayor, verificar secuencia
        If Me.mbytTipoContador = 1 Then
            If Not AppGlobals.Connection.VerificarContador(mlngIdInstalacion, mlngIdActivo, mdtmFecha, decValorActualizado, mOSrTipoContador, mlngIdSrContador) Then
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Mensaje", 1, String.Empty), MsgBoxStyle.Information, "Fenleza")
                Exit Sub
            End If
        End If

        ' DefaultButton2 makes No the default answer, so pressing Enter leaves without changing
        ' anything.
        AppGlobals.LastMsgBoxResult = MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "Mensaje", 2, String.Empty), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Fenleza")
        If AppGlobals.LastMsgBoxResult = MsgBoxResult.No Then
            Exit Sub
        End If

        'Actualizar contador
        AppGlobals.Connection.Ejecutar("UPDATE srCatContador SET lectanterior = lectactual WHERE idsrcontador = " & CStr(mlngIdSrContador), False)

        ' The row is edited in memory under the name "Aceptar", the same name passed to Guardar
        ' afterwards.
        Using tblContador As DataTable = AppGlobals.Connection.Consultar("SELECT * FROM srCatContador WHERE idsrcontador = " & CStr(mlngIdSrContador), "Aceptar", True, True)
            With tblContador.Rows(0)
                .Item("lectactual") = decValorActualizado
                .Item("lectanterior") = decValorActualizado
            End With
        End Using
        AppGlobals.Connection.Guardar("Aceptar", True)

        ' Called after the save, so the reordering works on the new reading.
        AppGlobals.Connection.OrdenarContadores(mlngIdInstalacion, mlngIdActivo, Me.mOSrTipoContador)

        'Dejar bitacora de la operación
        AppGlobals.Connection.GuardarBitacora(DrataLor.Estructuras.dcTipoObjeto.srCatContador, mlngIdInstalacion, Me.mlngIdEmpleadoBitacora, "Título anterior: " & Me.mstrMotivoBitacora, Me.mlngIdSubOperacionBitacora, DrataLor.Estructuras.grTipoBitacora.dcBitModificacion)

        AppGlobals.Connection.Ejecutar("sp_srRelContadoresModificar 0", False)

        ' Reported to the caller only after every write above has been issued.
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

End Class
