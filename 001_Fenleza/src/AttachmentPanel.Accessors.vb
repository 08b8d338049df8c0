' Control fields of AttachmentPanel that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class AttachmentPanel
    Friend Function GetActiveClientSelector() As DrataLor.ocxCodigoCliente
        Return ocx_cliente_secundario
    End Function
    Friend Function GetAttachButton() As System.Windows.Forms.Button
        Return btn_agregar_archivo
    End Function
    Friend Function GetAttachmentList() As System.Windows.Forms.ListView
        Return lvw_archivos
    End Function
    Friend Function GetAttachmentPanel() As System.Windows.Forms.Panel
        Return pnl_datos_archivos
    End Function
    Friend Function GetAttachmentsGroup() As System.Windows.Forms.Panel
        Return pnl_datos_archivos
    End Function
    Friend Function GetAttachmentsList() As System.Windows.Forms.ListView
        Return lvw_archivos
    End Function
    Friend Function GetBodyBox() As System.Windows.Forms.TextBox
        Return txt_texto_mensaje_correo_a_enviar
    End Function
    Friend Function GetBrowser() As System.Windows.Forms.WebBrowser
        Return WebBrowser1
    End Function
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend Function GetCancelButton() As System.Windows.Forms.Button
        Return CancelButton
    End Function
    Friend Function GetClientCodeBox() As DrataLor.ocxCodigoCliente
        Return ocx_cliente_principal
    End Function
    Friend Function GetClientLabel() As System.Windows.Forms.Label
        Return NumberLabel
    End Function
    Friend WithEvents ColumnHeaderArchivo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderCorreo As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeaderDescripcion As System.Windows.Forms.ColumnHeader
    Friend Function GetCompanyBox() As System.Windows.Forms.Button
        Return btn_empresa
    End Function
    Friend Function GetCompanyButton() As System.Windows.Forms.Button
        Return btn_empresa
    End Function
    Friend Function GetCompanyCombo() As System.Windows.Forms.Button
        Return btn_empresa
    End Function
    Friend Function GetCompanyLabel() As System.Windows.Forms.Label
        Return lbl_empresa
    End Function
    Friend Function GetCompanySelector() As DrataLor.ocxCodigoCliente
        Return ocx_cliente_secundario
    End Function
    Friend Function GetContactSelector() As DrataLor.ocxCodigoCliente
        Return ocx_cliente_principal
    End Function
    Friend Function GetContactsLabel() As System.Windows.Forms.Label
        Return TypeLabel
    End Function
    Friend Function GetContentEditor() As DrataLor.ocxHTML
        Return txt_html_mensaje_correo_a_enviar
    End Function
    Friend WithEvents ContentPanel As System.Windows.Forms.Panel
    Friend Function GetContentPanel() As System.Windows.Forms.Panel
        Return ContentPanel
    End Function
    Friend WithEvents CopyBox As System.Windows.Forms.TextBox
    Friend Function GetCopyBox() As System.Windows.Forms.TextBox
        Return CopyBox
    End Function
    Friend WithEvents CopyButton As New System.Windows.Forms.Button
    Friend Function GetCopyButton() As System.Windows.Forms.Button
        Return CopyButton
    End Function
    Friend WithEvents CopyPanel As System.Windows.Forms.Panel
    Friend Function GetCopyPanel() As System.Windows.Forms.Panel
        Return CopyPanel
    End Function
    Friend WithEvents DeleteButton As New System.Windows.Forms.Button
    Friend Function GetDeleteButton() As System.Windows.Forms.Button
        Return DeleteButton
    End Function
    Friend Function GetDescriptionBox() As System.Windows.Forms.TextBox
        Return txt_asunto_enviar_correos
    End Function
    Friend WithEvents DetailPanel As System.Windows.Forms.Panel
    Friend Function GetEditor() As DrataLor.ocxHTML
        Return txt_html_mensaje_correo_a_enviar
    End Function
    Friend WithEvents FilterActiveRadio As System.Windows.Forms.RadioButton
    Friend Function GetFilterActiveRadio() As System.Windows.Forms.RadioButton
        Return FilterActiveRadio
    End Function
    Friend WithEvents FilterAllRadio As System.Windows.Forms.RadioButton
    Friend Function GetFilterAllRadio() As System.Windows.Forms.RadioButton
        Return FilterAllRadio
    End Function
    Friend WithEvents FilterInactiveRadio As System.Windows.Forms.RadioButton
    Friend Function GetFilterInactiveRadio() As System.Windows.Forms.RadioButton
        Return FilterInactiveRadio
    End Function
    Friend Function GetFooterPanel() As System.Windows.Forms.Panel
        Return FooterPanel
    End Function
    Friend Function GetFormatToolStrip() As System.Windows.Forms.ToolStrip
        Return tls_titulo
    End Function
    Friend WithEvents ForwardButton As New System.Windows.Forms.Button
    Friend Function GetForwardButton() As System.Windows.Forms.Button
        Return ForwardButton
    End Function
    Friend Function GetInactiveClientSelector() As DrataLor.ocxCodigoCliente
        Return ocx_cliente_principal
    End Function
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ListPanel As System.Windows.Forms.Panel
    Friend WithEvents LoadWorker As System.ComponentModel.BackgroundWorker
    Friend Function GetLoadWorker() As System.ComponentModel.BackgroundWorker
        Return LoadWorker
    End Function
    Friend Function GetLocationsList() As System.Windows.Forms.ListView
        Return lvw_direcciones_envio_correo_email
    End Function
    Friend Function GetMessageEditor() As DrataLor.ocxHTML
        Return txt_html_mensaje_correo_a_enviar
    End Function
    Friend WithEvents NavigationPanel As System.Windows.Forms.Panel
    Friend WithEvents NumberLabel As System.Windows.Forms.Label
    Friend Function GetNumberLabel() As System.Windows.Forms.Label
        Return NumberLabel
    End Function
    Friend Function GetOpportunityCodeBox() As DrataLor.ocxCodigoCliente
        Return ocx_cliente_secundario
    End Function
    Friend Function GetOptionsToolStrip() As System.Windows.Forms.ToolStrip
        Return tls_titulo
    End Function
    Friend Sub SetOptionsToolStrip(ByVal value As System.Windows.Forms.ToolStrip)
        tls_titulo = value
    End Sub
    Friend Function GetPlainTextBox() As System.Windows.Forms.TextBox
        Return txt_texto_mensaje_correo_a_enviar
    End Function
    Friend WithEvents PrintButton As New System.Windows.Forms.Button
    Friend Function GetPrintButton() As System.Windows.Forms.Button
        Return PrintButton
    End Function
    Friend Function GetReadTimer() As System.Windows.Forms.Timer
        Return tmr_aviso_pdf_correo
    End Function
    Friend Function GetRecipientList() As System.Windows.Forms.ListView
        Return lvw_direcciones_envio_correo_email
    End Function
    Friend Function GetReferenceControl() As System.Windows.Forms.Button
        Return btn_empresa
    End Function
    Friend Function GetRefreshTimer() As System.Windows.Forms.Timer
        Return RefreshTimer
    End Function
    Friend WithEvents ReplyAllButton As New System.Windows.Forms.Button
    Friend Function GetReplyAllButton() As System.Windows.Forms.Button
        Return ReplyAllButton
    End Function
    Friend WithEvents ReplyButton As New System.Windows.Forms.Button
    Friend Function GetReplyButton() As System.Windows.Forms.Button
        Return ReplyButton
    End Function
    Friend WithEvents ResultsColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents SaveButton As New System.Windows.Forms.Button
    Friend Function GetSaveButton() As System.Windows.Forms.Button
        Return SaveButton
    End Function
    Friend WithEvents SearchBox As System.Windows.Forms.TextBox
    Friend Function GetSearchBox() As System.Windows.Forms.TextBox
        Return SearchBox
    End Function
    Friend WithEvents StatusPanel As System.Windows.Forms.Panel
    Friend Function GetSubjectBox() As System.Windows.Forms.TextBox
        Return txt_asunto_enviar_correos
    End Function
    Friend Function GetTitleBox() As System.Windows.Forms.TextBox
        Return txt_asunto_enviar_correos
    End Function
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend Function GetToolBar() As System.Windows.Forms.ToolStrip
        Return tls_titulo
    End Function
    Friend WithEvents ToolbarPanel As System.Windows.Forms.Panel
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend Function GetTypeLabel() As System.Windows.Forms.Label
        Return TypeLabel
    End Function
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents btn_agregar_archivo As System.Windows.Forms.Button
    Friend WithEvents btn_agregar_direccion_correo_a_enviar_email As System.Windows.Forms.Button
    Friend WithEvents btn_eliminar_archivo As System.Windows.Forms.Button
    Friend WithEvents btn_eliminar_direcccion_correo_a_enviar_email As System.Windows.Forms.Button
    Friend WithEvents btn_empresa As System.Windows.Forms.Button
    Friend WithEvents lbl_archivos As System.Windows.Forms.Label
    Friend WithEvents lbl_cliente_principal As System.Windows.Forms.Label
    Friend WithEvents lbl_cliente_secundario As System.Windows.Forms.Label
    Friend WithEvents lbl_empresa As System.Windows.Forms.Label
    Friend WithEvents lvw_archivos As System.Windows.Forms.ListView
    Friend WithEvents lvw_direcciones_envio_correo_email As System.Windows.Forms.ListView
    Friend WithEvents ocx_cliente_principal As DrataLor.ocxCodigoCliente
    Friend WithEvents ocx_cliente_secundario As DrataLor.ocxCodigoCliente
    Friend WithEvents pnl_botones_enviar_correo_email As System.Windows.Forms.Panel
    Friend WithEvents pnl_datos_archivos As System.Windows.Forms.Panel
    Friend WithEvents pnl_datos_cfdi_enviar_correo As System.Windows.Forms.Panel
    Friend WithEvents pnl_datos_cliente_principal As System.Windows.Forms.Panel
    Friend WithEvents pnl_datos_cliente_secundario As System.Windows.Forms.Panel
    Friend WithEvents pnl_datos_clientes As System.Windows.Forms.Panel
    Friend WithEvents pnl_datos_destinatarios As System.Windows.Forms.Panel
    Friend WithEvents pnl_datos_empresa As System.Windows.Forms.Panel
    Friend WithEvents pnl_datos_mensaje_enviar As System.Windows.Forms.Panel
    Friend WithEvents pnl_etiquetas_menu_enviar_correos As System.Windows.Forms.Panel
    Friend WithEvents pnl_panel_mensaje_enviar As System.Windows.Forms.Panel
    Friend WithEvents tls_titulo As System.Windows.Forms.ToolStrip
    Friend WithEvents tmr_aviso_pdf_correo As System.Windows.Forms.Timer
    Friend WithEvents tmr_seleccion As System.Windows.Forms.Timer
    Friend WithEvents txt_asunto_enviar_correos As System.Windows.Forms.TextBox
    Friend WithEvents txt_destinatario_enviar As System.Windows.Forms.TextBox
    Friend WithEvents txt_html_mensaje_correo_a_enviar As DrataLor.ocxHTML
    Friend WithEvents txt_mensaje_enviar_correos As System.Windows.Forms.TextBox
    Friend WithEvents txt_texto_mensaje_correo_a_enviar As System.Windows.Forms.TextBox
End Class
