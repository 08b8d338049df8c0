Imports DrataLor

Partial Public NotInheritable Class ActivityReviewControl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents mainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents headerPanel As System.Windows.Forms.Panel
    Friend WithEvents titlePanel As System.Windows.Forms.Panel
    Friend WithEvents titleTextBox As System.Windows.Forms.TextBox
    Friend WithEvents titleLabel As System.Windows.Forms.Label
    Friend WithEvents documentationPanel As System.Windows.Forms.Panel
    Friend WithEvents documentationControl As DrataLor.ocxDocumentacion
    Friend WithEvents descriptionPanel As System.Windows.Forms.Panel
    Friend WithEvents descriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents descriptionLabel As System.Windows.Forms.Label
    Friend WithEvents editorPanel As System.Windows.Forms.Panel
    Friend WithEvents editorControl As ActivityDetailControl
    Friend WithEvents detailsPanel As System.Windows.Forms.Panel
    Friend WithEvents rightPanel As System.Windows.Forms.Panel
    Friend WithEvents bottomPanel As System.Windows.Forms.Panel
    Friend WithEvents sidePanel As System.Windows.Forms.Panel
    Friend WithEvents footerToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents leftPanel As System.Windows.Forms.Panel
    Friend WithEvents middlePanel As System.Windows.Forms.Panel
    Friend WithEvents centerPanel As System.Windows.Forms.Panel
    Friend WithEvents noteTextBox As System.Windows.Forms.TextBox
    Friend WithEvents noteLabel As System.Windows.Forms.Label
    Friend WithEvents actionToolbar As System.Windows.Forms.ToolStrip
    Friend WithEvents firstLabel As System.Windows.Forms.Label
    Friend WithEvents ownerLabel As System.Windows.Forms.Label
    Friend WithEvents dateLabel As System.Windows.Forms.Label
    Friend WithEvents fourthLabel As System.Windows.Forms.Label
    Friend WithEvents codeLabel As System.Windows.Forms.Label
    Friend WithEvents amountLabel As System.Windows.Forms.Label
    Friend WithEvents actionPanel As System.Windows.Forms.Panel
    Friend WithEvents startActivityEditor As ButtonListPanel
    Friend WithEvents actionDetailPanel As System.Windows.Forms.Panel
    Friend WithEvents endActivityEditor As ButtonListPanel
    Friend WithEvents countLabel As System.Windows.Forms.Label
    Friend WithEvents endDetailPanel As System.Windows.Forms.Panel

    Public Event ActivityChanged As ActivityChangedHandler

    Public Event ReviewChanged As ActivityHandler

    Public Event StatusChanged As CancelHandler

    Public Event StepChanged As ActionHandler

    Public Event OwnerChanged As ContentHandler

    Public Event FlowChanged As ButtonHandler

    Public Event DataLoaded As ClosedHandler

    Public Sub InitializeWorkflow(ByVal boolCargaIdioma As Boolean, _
                          ByRef hliLinea As clsLineaFlujoTrabajo, _
                          ByVal dcTipoObjeto As Estructuras.dcTipoObjeto, _
                          ByVal lngIdentificador As Long)

        ' The line and object type are stored on every call, so later queries use the client of
        ' the latest line.
        _workflowLine = hliLinea
        _objectType = dcTipoObjeto

        ' CInt throws an OverflowException if the identifier is outside the Integer range.
        _activityIndex = CInt(lngIdentificador)

        ' The full load runs on the first call, or whenever a language reload is requested. Other
        ' calls only replace the stored line, object type and index.
        If Not _isConfigured Or boolCargaIdioma Then

            'Se pone el control en Double Buffer
            Me.DoubleBuffered = True
            Me.SuspendLayout()

            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, _
                                             Nothing, True, Nothing)

            AppGlobals.Functions.LimpiarVentana(Me)

            LoadDocumentLinks()

            ' This second pass runs after the window is cleared and the document links are loaded,
            ' and it passes the _cellFields collection.
            AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, False, _
                                             _cellFields, True, Nothing)

            RefreshReviewState(False)

            ' If loading disposed the control, layout stays suspended and _isConfigured stays
            ' False, so the next call repeats the full load.
            If Not Me.IsDisposed Then
                Me.ResumeLayout()
                ' Clearing and loading the window change its fields, so the dirty flag is reset
                ' only once loading has finished.
                _isDirty = False

                AppGlobals.Functions.EnlazarEventosVentana(Me, _
                                   New System.EventHandler(AddressOf SelectTextOnEnter), _
                                   New System.EventHandler(AddressOf ValidateField), _
                                   New System.EventHandler(AddressOf FormatTextField), _
                                   Nothing)

                'El documento fue cargado por primera vez.
                _isConfigured = True
            End If

        End If

    End Sub

#Region " Documentación "

    ''' <summary>
    ''' El cliente tiene preparador
    ''' </summary>
    Private Sub LoadRevisionLevel()
        'Consulta si el cliente cuenta con preparador
        Using dtTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943621192) & _workflowLine.IndiceCliente, True)
            ' Rows(0) assumes the client query returns a row. CByte throws on values above 255 or
            ' on non-numeric data.
            _linkedDocumentIndex = CByte(dtTabla.Rows(0)(StringDecoder.GetString(-943687687)))
        End Using
    End Sub

    ''' <summary>
    ''' Establece si la revisión se puede modificar
    ''' </summary>
    Public Function IsReviewPending() As Boolean

        ' Only a sent review can be blocked. It stays modifiable only while a linked document was
        ' found, and every other state returns True.
        Select Case ReviewState
            Case Estructuras.acRevisionActividad.acEnviada
                If Not _documentLinked Then
                    Return False
                End If
        End Select

        Return True

    End Function

    Private Function HasPendingRecords(ByVal lngIdentificador As Long, ByVal bytTipo As Byte) As Boolean

        ' A zero identifier skips the query and leaves _documentLinked as it was.
        If lngIdentificador = 0 Then
            Return False
        End If

        Using dtTabla As DataTable = AppGlobals.Connection.Consultar(StringDecoder.GetString(-943459423) & lngIdentificador & _
                                                                     StringDecoder.GetString(-943670263) & bytTipo & _
                                                                     StringDecoder.GetString(-943660373), True)
            ' Any count above zero marks a linked document. The query must return at least one
            ' row, or Rows(0) throws.
            If CLng(dtTabla.Rows(0)(StringDecoder.GetString(-943711212))) > 0 Then
                _documentLinked = True
                Exit Function
            End If
            _documentLinked = False
        End Using

    End Function

#End Region

End Class
