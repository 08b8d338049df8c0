' Control fields of frm_atOrdenTrabajo that its files reach through Get/Set accessors or the designer, with those accessors.
Partial Class frm_atOrdenTrabajo
    Friend Function GetAcceptanceDateControl() As System.Windows.Forms.Button
        Return ConfirmButton01
    End Function
    Friend Property ActionPanel() As System.Windows.Forms.Panel
        Get
            Return _actionPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _actionPanel = value
        End Set
    End Property
    Friend WithEvents Bz01 As DateDisplay
    Friend Property ClientPanel() As System.Windows.Forms.Panel
        Get
            Return _clientPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _clientPanel = value
        End Set
    End Property
    Friend WithEvents CodigoClienteControl As DrataLor.ocxCodigoCliente
    Friend Function GetCodigoClienteControl() As DrataLor.ocxCodigoCliente
        Return CodigoClienteControl
    End Function
    Friend WithEvents ConfirmButton01 As System.Windows.Forms.Button
    Friend WithEvents ConfirmButton02 As System.Windows.Forms.Button
    Friend Function GetConfirmButton02() As System.Windows.Forms.Button
        Return ConfirmButton02
    End Function
    Friend Property ContentPanel() As System.Windows.Forms.Panel
        Get
            Return _contentPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _contentPanel = value
        End Set
    End Property
    Friend Function GetContentPanel() As System.Windows.Forms.Panel
        Return _contentPanel
    End Function
    Friend Function GetContractTextBox() As System.Windows.Forms.TextBox
        Return TextBox06
    End Function
    Friend Function GetDateButton() As System.Windows.Forms.Button
        Return ConfirmButton01
    End Function
    Friend Property DateLabel() As System.Windows.Forms.Label
        Get
            Return _dateLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _dateLabel = value
        End Set
    End Property
    Friend Function GetDateLabel() As System.Windows.Forms.Label
        Return _dateLabel
    End Function
    Friend Property DescriptionBox() As System.Windows.Forms.TextBox
        Get
            Return _descriptionBox
        End Get
        Set(ByVal value As System.Windows.Forms.TextBox)
            _descriptionBox = value
        End Set
    End Property
    Friend Function GetDescriptionBox() As System.Windows.Forms.TextBox
        Return _descriptionBox
    End Function
    Friend Property DescriptionLabel() As System.Windows.Forms.Label
        Get
            Return _descriptionLabel
        End Get
        Set(ByVal value As System.Windows.Forms.Label)
            _descriptionLabel = value
        End Set
    End Property
    Friend Function GetDescriptionLabel() As System.Windows.Forms.Label
        Return _descriptionLabel
    End Function
    Friend Function GetFechaPromesa() As System.Windows.Forms.Button
        Return ConfirmButton01
    End Function
    Friend WithEvents FolioDocumento As DrataLor.ocxFolioDocumento
    Friend Function GetFolioDocumento() As DrataLor.ocxFolioDocumento
        Return FolioDocumento
    End Function
    Friend Property FooterPanel() As System.Windows.Forms.Panel
        Get
            Return _footerPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _footerPanel = value
        End Set
    End Property
    Friend WithEvents FyHelper01 As ColumnSetupControl
    Friend Function GetFyHelper01() As ColumnSetupControl
        Return FyHelper01
    End Function
    Friend WithEvents FyHelper02 As ColumnSetupControl
    Friend Function GetFyHelper02() As ColumnSetupControl
        Return FyHelper02
    End Function
    Friend WithEvents FyHelper03 As ColumnSetupControl
    Friend Function GetFyHelper03() As ColumnSetupControl
        Return FyHelper03
    End Function
    Friend WithEvents InvoicePanel As ColumnSetupControl
    Friend WithEvents Label01 As System.Windows.Forms.Label
    Friend Function GetLabel01() As System.Windows.Forms.Label
        Return Label01
    End Function
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend WithEvents Label03 As System.Windows.Forms.Label
    Friend WithEvents Label04 As System.Windows.Forms.Label
    Friend WithEvents Label05 As System.Windows.Forms.Label
    Friend WithEvents Label06 As System.Windows.Forms.Label
    Friend WithEvents Label07 As System.Windows.Forms.Label
    Friend WithEvents Label08 As System.Windows.Forms.Label
    Friend WithEvents Label09 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend Property LinesPanel() As System.Windows.Forms.Panel
        Get
            Return _linesPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _linesPanel = value
        End Set
    End Property
    Friend Function GetLinesPanel() As System.Windows.Forms.Panel
        Return _linesPanel
    End Function
    Friend WithEvents MainPanel As New System.Windows.Forms.Panel
    Friend Function GetMainPanel() As System.Windows.Forms.Panel
        Return MainPanel
    End Function
    Friend Property NotesPanel() As System.Windows.Forms.Panel
        Get
            Return _notesPanel
        End Get
        Set(ByVal value As System.Windows.Forms.Panel)
            _notesPanel = value
        End Set
    End Property
    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend WithEvents Panel02 As System.Windows.Forms.Panel
    Friend WithEvents Panel03 As System.Windows.Forms.Panel
    Friend WithEvents Panel04 As System.Windows.Forms.Panel
    Friend WithEvents Panel05 As System.Windows.Forms.Panel
    Friend WithEvents Panel06 As System.Windows.Forms.Panel
    Friend WithEvents Panel07 As System.Windows.Forms.Panel
    Friend WithEvents Panel08 As System.Windows.Forms.Panel
    Friend WithEvents Panel09 As System.Windows.Forms.Panel
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend Function GetPanel12() As System.Windows.Forms.Panel
        Return Panel12
    End Function
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents Panel16 As System.Windows.Forms.Panel
    Friend WithEvents Panel17 As System.Windows.Forms.Panel
    Friend WithEvents Panel18 As System.Windows.Forms.Panel
    Friend WithEvents Panel19 As System.Windows.Forms.Panel
    Friend WithEvents Panel20 As System.Windows.Forms.Panel
    Friend Property PersonalControl() As DrataLor.ocxPersonal
        Get
            Return _personalControl
        End Get
        Set(ByVal value As DrataLor.ocxPersonal)
            _personalControl = value
        End Set
    End Property
    Friend Function GetPersonalControl() As DrataLor.ocxPersonal
        Return _personalControl
    End Function
    Friend Function GetProjectPanel() As System.Windows.Forms.Panel
        Return _actionPanel
    End Function
    Friend Function GetResponsibleBox() As System.Windows.Forms.TextBox
        Return TextBox07
    End Function
    Friend WithEvents ShipmentPanel As ColumnSetupControl
    Friend WithEvents SignaturePanel As New System.Windows.Forms.Panel
    Friend Function GetSignaturePanel() As System.Windows.Forms.Panel
        Return SignaturePanel
    End Function
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend Function GetStatusLabel() As System.Windows.Forms.Label
        Return StatusLabel
    End Function
    Friend WithEvents SummaryLabel As System.Windows.Forms.Label
    Friend WithEvents SummaryPanel As System.Windows.Forms.Panel
    Friend Function GetSummaryPanel() As System.Windows.Forms.Panel
        Return SummaryPanel
    End Function
    Friend WithEvents TaxLabel As System.Windows.Forms.Label
    Friend Function GetTaxLabel() As System.Windows.Forms.Label
        Return TaxLabel
    End Function
    Friend WithEvents TextBox01 As System.Windows.Forms.TextBox
    Friend Function GetTextBox01() As System.Windows.Forms.TextBox
        Return TextBox01
    End Function
    Friend WithEvents TextBox02 As System.Windows.Forms.TextBox
    Friend Function GetTextBox02() As System.Windows.Forms.TextBox
        Return TextBox02
    End Function
    Friend WithEvents TextBox03 As System.Windows.Forms.TextBox
    Friend Function GetTextBox03() As System.Windows.Forms.TextBox
        Return TextBox03
    End Function
    Friend WithEvents TextBox04 As System.Windows.Forms.TextBox
    Friend Function GetTextBox04() As System.Windows.Forms.TextBox
        Return TextBox04
    End Function
    Friend WithEvents TextBox05 As System.Windows.Forms.TextBox
    Friend Function GetTextBox05() As System.Windows.Forms.TextBox
        Return TextBox05
    End Function
    Friend WithEvents TextBox06 As System.Windows.Forms.TextBox
    Friend Function GetTextBox06() As System.Windows.Forms.TextBox
        Return TextBox06
    End Function
    Friend WithEvents TextBox07 As System.Windows.Forms.TextBox
    Friend Function GetTextBox07() As System.Windows.Forms.TextBox
        Return TextBox07
    End Function
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend Function GetTitleLabel() As System.Windows.Forms.Label
        Return TitleLabel
    End Function
    Friend WithEvents TitlePanel As System.Windows.Forms.Panel
    Friend Function GetTitlePanel() As System.Windows.Forms.Panel
        Return TitlePanel
    End Function
    Friend WithEvents ToolStrip01 As System.Windows.Forms.ToolStrip
    Friend Function GetToolStrip01() As System.Windows.Forms.ToolStrip
        Return ToolStrip01
    End Function
    Friend Sub SetToolStrip01(ByVal value As System.Windows.Forms.ToolStrip)
        ToolStrip01 = value
    End Sub
    Friend WithEvents TotalLabel As System.Windows.Forms.Label
End Class
