' Names these files use that no designer control stands for: each belongs to another view and only has a property set
' (Tag, Dock, Visible, Image) or its items cleared here, so it stays off the form.
Partial Class AttachmentPanel
    Friend WithEvents uxpnlDireccionesFiscales As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlEntrada As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlMovimientos As New System.Windows.Forms.Panel
    Friend WithEvents uxpnlPrincipal As New System.Windows.Forms.Panel
    Friend WithEvents uxctrlBarraMenuGeneral As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxctrlBarraMenu As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxctrlBarraMenuFirmas As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxctrlBarraMenuDirecciones As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxctrlBarraMenuContactos As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxctrlBarraMenuMaestroProveedor As New System.Windows.Forms.ToolStripButton
    Friend WithEvents uxcbxTipoEmpresa As New System.Windows.Forms.ComboBox
    Friend WithEvents DatosGestorClienteEtiqueta As New System.Windows.Forms.Label
    ' Names that stand for the designer's controls: the attachments list (lvw_archivos), the recipient list
    ' (lvw_direcciones_envio_correo_email), the company button whose Tag holds the company (btn_empresa), the subject,
    ' plain-text and HTML message boxes, the toolbar (tls_titulo), the client and opportunity selectors with their
    ' panels, the company panel, the message panel and the two timers.
    Friend ReadOnly Property lstArchivos As System.Windows.Forms.ListView
        Get
            Return lvw_archivos
        End Get
    End Property
    Friend ReadOnly Property lvwReferencias As System.Windows.Forms.ListView
        Get
            Return lvw_direcciones_envio_correo_email
        End Get
    End Property
    Friend ReadOnly Property lvwTags As System.Windows.Forms.ListView
        Get
            Return lvw_direcciones_envio_correo_email
        End Get
    End Property
    Friend ReadOnly Property ListaContactos As System.Windows.Forms.ListView
        Get
            Return lvw_direcciones_envio_correo_email
        End Get
    End Property
    Friend ReadOnly Property tmrRetardo As System.Windows.Forms.Timer
        Get
            Return tmr_seleccion
        End Get
    End Property
    Friend ReadOnly Property tmrSeleccionGeneral As System.Windows.Forms.Timer
        Get
            Return tmr_seleccion
        End Get
    End Property
    Friend ReadOnly Property TimerMapa As System.Windows.Forms.Timer
        Get
            Return tmr_aviso_pdf_correo
        End Get
    End Property
    Friend ReadOnly Property txtEmpresa As System.Windows.Forms.Button
        Get
            Return btn_empresa
        End Get
    End Property
    Friend ReadOnly Property uxpnlEmpresa As System.Windows.Forms.Button
        Get
            Return btn_empresa
        End Get
    End Property
    Friend ReadOnly Property TipoDireccion As System.Windows.Forms.Button
        Get
            Return btn_empresa
        End Get
    End Property
    Friend ReadOnly Property txtFichaAsunto As System.Windows.Forms.TextBox
        Get
            Return txt_asunto_enviar_correos
        End Get
    End Property
    Friend ReadOnly Property TextoNite As System.Windows.Forms.TextBox
        Get
            Return txt_asunto_enviar_correos
        End Get
    End Property
    Friend ReadOnly Property TextoID As System.Windows.Forms.TextBox
        Get
            Return txt_texto_mensaje_correo_a_enviar
        End Get
    End Property
    Friend ReadOnly Property TextoNombreCapturado As DrataLor.ocxHTML
        Get
            Return txt_html_mensaje_correo_a_enviar
        End Get
    End Property
    Friend ReadOnly Property uxctrlBarraMenuRepresentantes As System.Windows.Forms.ToolStrip
        Get
            Return tls_titulo
        End Get
    End Property
    Friend ReadOnly Property uxcotLicite As DrataLor.ocxCodigoCliente
        Get
            Return ocx_cliente_principal
        End Get
    End Property
    Friend ReadOnly Property uxcFotoEmpresa As DrataLor.ocxCodigoCliente
        Get
            Return ocx_cliente_secundario
        End Get
    End Property
    Friend ReadOnly Property PanelDatosFiscales As System.Windows.Forms.Panel
        Get
            Return pnl_datos_cliente_principal
        End Get
    End Property
    Friend ReadOnly Property DireccionesConGrupo As System.Windows.Forms.Panel
        Get
            Return pnl_datos_cliente_secundario
        End Get
    End Property
    Friend ReadOnly Property GuidEmpresa As System.Windows.Forms.Panel
        Get
            Return pnl_datos_empresa
        End Get
    End Property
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
