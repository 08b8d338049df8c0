' Controls these files use by name that no designer file of this copy creates; each is created here, off the form.
Partial Class AttachmentPanel
    Friend WithEvents lstArchivos As New System.Windows.Forms.ListBox
    Friend WithEvents lvwReferencias As New System.Windows.Forms.ListView
    Friend WithEvents lvwTags As New System.Windows.Forms.ListView
    Friend WithEvents tmrRetardo As New System.Windows.Forms.Timer
    Friend WithEvents tmrSeleccionGeneral As New System.Windows.Forms.Timer
    Friend WithEvents txtEmpresa As New System.Windows.Forms.TextBox
    Friend WithEvents txtFichaAsunto As New System.Windows.Forms.TextBox
    Friend WithEvents uxpnlDireccionesFiscales As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlEmpresa As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlEntrada As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlMovimientos As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlPrincipal As New System.Windows.Forms.Panel
    Friend WithEvents uxctrlBarraMenuRepresentantes As New System.Windows.Forms.ToolStrip
    Friend WithEvents uxctrlBarraMenuGeneral As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxctrlBarraMenu As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxctrlBarraMenuFirmas As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxctrlBarraMenuDirecciones As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxctrlBarraMenuContactos As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxctrlBarraMenuMaestroProveedor As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxcotLicite As New DrataLor.ocxCodigoCliente
    Friend WithEvents uxcFotoEmpresa As New DrataLor.ocxCodigoCliente
    Friend WithEvents uxcbxTipoEmpresa As New System.Windows.Forms.ComboBox
    Friend WithEvents TimerMapa As New System.Windows.Forms.Timer
    Friend WithEvents ListaContactos As New System.Windows.Forms.ListView
    Friend WithEvents TextoNite As New System.Windows.Forms.TextBox
    Friend WithEvents TextoID As New System.Windows.Forms.TextBox
    Friend WithEvents TextoNombreCapturado As New DrataLor.ocxHTML
    Friend WithEvents TipoDireccion As New System.Windows.Forms.Panel
    Friend WithEvents PanelDatosFiscales As New System.Windows.Forms.Panel
    Friend WithEvents DireccionesConGrupo As New System.Windows.Forms.Panel
    Friend WithEvents GuidEmpresa As New System.Windows.Forms.Panel
    Friend WithEvents DatosGestorClienteEtiqueta As New System.Windows.Forms.Label
    ' The attachments list and the message panel are the designer's lvw_archivos and pnl_panel_mensaje_enviar.
    Friend ReadOnly Property lvwAdjuntos As System.Windows.Forms.ListView
        Get
            Return lvw_archivos
        End Get
    End Property
    Friend ReadOnly Property TopPanel As System.Windows.Forms.Panel
        Get
            Return pnl_panel_mensaje_enviar
        End Get
    End Property
End Class
