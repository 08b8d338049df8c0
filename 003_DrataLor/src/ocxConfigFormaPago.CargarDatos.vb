' Prepares and fills a configuration user control for records of object type
' dcTipoObjeto.FormaPago. Cargar stores the connection, company, application context and flags.
' PrepararDatos then uses them to set icons, captions, document sub-controls, text box tags and
' the text box event handlers. CargarDatos fills the fields with defaults for a new record, or
' from the first row of a DataTable plus further queries keyed by that row's id. MostrarGuardar
' switches between read-only and editing. The handlers share _editMode, _loadingData, _dataLoaded
' and _formattingText to decide when to show the edit button, validate, raise Modificado or
' reformat input.
Imports DrataLor.Estructuras

Partial Public Class ocxConfigFormaPago
    Inherits System.Windows.Forms.UserControl

    ' One copy: the column is declared as headerColumn in ocxConfigFormaPago.Credito.Designer.vb.
    'Friend WithEvents _headerColumn As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' Must run before PrepararDatos, which uses the connection, company and application context
    ''' stored here. _flags must already have at least mPAC.Length elements, since values are copied
    ''' one by one.
    ''' </summary>
    Public Sub Cargar(ByVal mConexion As clsConexion, ByVal mEmpresa As Long, ByVal mAplicacion As Object, _
                      ByVal mGeneral As clsGeneral, ByVal mModulo1 As Boolean, ByVal mModulo2 As Boolean, ByVal mPAC() As Boolean)
        _connection = mConexion : _companyId = mEmpresa : _applicationContext = mAplicacion
        _generalService = mGeneral : _module1Enabled = mModulo1 : _creditAllowed = mModulo2
        ' The loop is bounded by mPAC, so an empty array copies nothing and leaves _flags as it
        ' was.
        For i As Integer = 0 To mPAC.Length - 1
            _flags(i) = mPAC(i)
        Next
    End Sub
    ''' <summary>
    ''' Reads _connection, _companyId and _applicationContext, so it depends on Cargar having run
    ''' first. It must also run before CargarDatos, because it creates _collectionItems and attaches
    ''' the handlers that later look up entries in it.
    ''' </summary>
    Public Sub PrepararDatos()

        ' Each pair of buttons gets the same icon, picked from the general icon list by a resource
        ' key.
        GetButton02().Image = AppUtilities.GetGeneralIcons().Images(ResourceStringDecoder.GetString(1885004007))
        GetButton05().Image = AppUtilities.GetGeneralIcons().Images(ResourceStringDecoder.GetString(1885004007))

        GetButton01().Image = AppUtilities.GetGeneralIcons().Images(ResourceStringDecoder.GetString(1885004021))
        GetButton04().Image = AppUtilities.GetGeneralIcons().Images(ResourceStringDecoder.GetString(1885004021))

        ' A new collection is created on every call and filled by ApplyFormLayout. The text box
        ' handlers and CargarCamposVentana later look up celCampo entries in it by control Tag.
        _collectionItems = New Collection
        UiHelpers.ApplyFormLayout(Me, 2, Nombre, False, True, _collectionItems, False, Nothing)

        Me.DoubleBuffered = True
        AppUtilities.ClearControls(Me)

        ' Each group of radio buttons takes its captions from one resource string, with the second
        ' argument set to 1, 2, 3 and so on for each button in turn.
        GetRadioButton08().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003970), 1)
        GetRadioButton07().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003970), 2)

        CreditTypeRadio1.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003990), 1)
        CreditTypeRadio2.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003990), 2)
        CreditTypeRadio3.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003990), 3)

        InterestOptionOne.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003944), 1)
        InterestOptionTwo.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003944), 2)
        InterestOptionThree.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003944), 3)
        InterestOptionFour.Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003944), 4)

        GetRadioButtonSlot4().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003962), 1)
        GetRadioButtonSlot7().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003962), 2)
        GetRadioButtonSlot6().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003962), 3)
        GetRadioButtonSlot5().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1885003962), 4)

        GetLabelSlot32().Text = DataQueries.PadStringToLength(ResourceStringDecoder.GetString(1884964851), 11)

        ' All five document sub-controls share the stored connection, context and company, with
        ' concept index 0 and concept type Aplicacion. Numbers 37, 41 and 34 use the customer
        ' charge object type, and 20 and 24 use the supplier charge type.
        GetDocument37().Iniciar(_connection, _applicationContext, _companyId, dcTipoObjeto.DocumentoCargoCliente, 0, dcTipoConcepto.Aplicacion, 0)
        GetDocument41().Iniciar(_connection, _applicationContext, _companyId, dcTipoObjeto.DocumentoCargoCliente, 0, dcTipoConcepto.Aplicacion, 0)
        GetDocument20().Iniciar(_connection, _applicationContext, _companyId, dcTipoObjeto.DocumentoCargoProveedor, 0, dcTipoConcepto.Aplicacion, 0)
        GetDocument24().Iniciar(_connection, _applicationContext, _companyId, dcTipoObjeto.DocumentoCargoProveedor, 0, dcTipoConcepto.Aplicacion, 0)
        GetDocument34().Iniciar(_connection, _applicationContext, _companyId, dcTipoObjeto.DocumentoCargoCliente, 0, dcTipoConcepto.Aplicacion, 0)

        ' These Tags hold object type values, not celCampo keys. The edit button Tag stays empty
        ' until OnTextBoxEntered stores a text box name in it.
        GetTextBox39().Tag = dcTipoObjeto.DocumentoCargoCliente
        GetTextBox43().Tag = dcTipoObjeto.DocumentoCargoCliente
        GetTextBox22().Tag = dcTipoObjeto.DocumentoCargoProveedor
        GetTextBox26().Tag = dcTipoObjeto.DocumentoCargoProveedor
        GetInvoiceSourceBox().Tag = dcTipoObjeto.Factura
        GetEditButton().Tag = String.Empty

        ' BorrarTodo detaches these same four delegates, so both calls must name the same
        ' handlers.
        AppUtilities.AttachTextBoxEvents(Me, AddressOf OnTextBoxEntered, AddressOf OnTextBoxValidating, AddressOf OnTextBoxChanged, Nothing)

        CreditCodeBox.CharacterCasing = CharacterCasing.Upper
        CreditNoteBox.CharacterCasing = CharacterCasing.Upper

        ' Server time is checked against LastUpdate first, so a time past both thresholds takes
        ' only the first branch. Branch one leaves the two interest labels visible. Branch two
        ' leaves GetLabel02 and GetLabel17 visible. The last branch leaves GetTextBox01 and
        ' GetLabel02 visible. Controls are only hidden here, never shown again.
        If _connection.HoraServidor() >= AppUtilities.LastUpdate Then
            GetTextBox01().Hide()
            GetLabel02().Hide()
            GetLabel17().Hide()
        ElseIf _connection.HoraServidor() >= AppUtilities.StartTime Then
            GetTextBox01().Hide()
            _interestLabelA.Hide()
            _interestLabelB.Hide()
        Else
            _interestLabelB.Hide()
            _interestLabelA.Hide()
            GetLabel17().Hide()
        End If

    End Sub
    ''' <summary>
    ''' Undoes the handler attachment made in PrepararDatos.
    ''' </summary>
    Public Sub BorrarTodo()
        AppUtilities.DetachTextBoxEvents(Me, AddressOf OnTextBoxEntered, AddressOf OnTextBoxValidating, AddressOf OnTextBoxChanged, Nothing)
    End Sub

    ''' <summary>
    ''' PrepararDatos passes this name to ApplyFormLayout.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return ResourceStringDecoder.GetString(1885003917)
        End Get
    End Property
    ''' <summary>
    ''' A read-only box gets an empty selection at its start, while an editable box has all its text
    ''' selected so typing replaces it.
    ''' </summary>
    Private Sub OnTextBoxEntered(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim c As TextBox = sender

        If c.ReadOnly Then
            c.Select(0, 0)
        Else
            c.SelectAll()
        End If

        ' _editMode is set by MostrarGuardar, so the edit button only appears in edit mode.
        If _editMode Then
            Select Case c.Name
                Case ResourceStringDecoder.GetString(1885007841), ResourceStringDecoder.GetString(1885007425), _
                    ResourceStringDecoder.GetString(1885003875), ResourceStringDecoder.GetString(1885003896), _
                    ResourceStringDecoder.GetString(1885000104), ResourceStringDecoder.GetString(1884999728), _
                    ResourceStringDecoder.GetString(1884999948)

                    ' The shared edit button moves onto the focused box's parent, 3 pixels to its
                    ' right and top-aligned. For example, a box with Left 100 and Width 80 puts
                    ' the button at Left 183. Its Tag keeps the box name so the button knows which
                    ' field it serves.
                    With GetEditButton()
                        .Parent = c.Parent
                        .Left = c.Left + c.Width + 3
                        .Top = c.Top
                        .Tag = c.Name
                        ' Inside this branch _editMode is True, so this shows the button.
                        .Visible = _editMode
                    End With
                Case Else
                    GetEditButton().Hide()
            End Select
        Else
            GetEditButton().Hide()
        End If

    End Sub
    ''' <summary>
    ''' A box with no Tag is ignored entirely. Some names trigger MostrarOcultar, and only Tags
    ''' containing the marker string are then validated against their celCampo entry.
    ''' </summary>
    Private Sub OnTextBoxValidating(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim c As Control = sender
        If c.Tag Is Nothing Then Exit Sub
        Dim txtCampo As TextBox = sender
        Select Case txtCampo.Name
            Case ResourceStringDecoder.GetString(1885003853), ResourceStringDecoder.GetString(1885003871), _
                ResourceStringDecoder.GetString(1885004881), ResourceStringDecoder.GetString(1885006289), _
                ResourceStringDecoder.GetString(1885005170)
                MostrarOcultar()
        End Select

        If Not CStr(c.Tag).Contains(ResourceStringDecoder.GetString(1884954053)) Then Exit Sub
        Try
            ' A missing key or a failing validation call throws into the Catch, which ignores it,
            ' so leaving the field is not blocked.
            Dim cr As celCampo = _collectionItems.Item(c.Tag)
            With _connection.ValidarCampo(cr, c, True, False)
                ' An invalid value gets the required-field colour, but a valid one does not reset
                ' the colour here.
                If Not .Valido Then c.BackColor = AppUtilities.Colors.CampoRequerido(False)
                Dim y As String
                y = .MensajeError
            End With
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The checks run in this order: formatting in progress or read-only, loading, not yet loaded,
    ''' and no Tag. Any tagged editable box then raises Modificado, even if its Tag is not a field
    ''' key.
    ''' </summary>
    Private Sub OnTextBoxChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        With CType(sender, TextBox)
            ' _loadingData is True while CargarDatos runs and _dataLoaded stays False until the
            ' first load ends, so filling fields from the database never raises Modificado.
            If _formattingText Or .ReadOnly Then Exit Sub
            If _loadingData Then Exit Sub
            If Not _dataLoaded Then Exit Sub
            If .Tag Is Nothing Then Exit Sub
            RaiseEvent Modificado(Me, True)
            If Not CStr(.Tag).Contains(ResourceStringDecoder.GetString(1884954053)) Then Exit Sub
            Dim mCampo As celCampo = _collectionItems.Item(.Tag)
            ' FormatTextBoxInput changes Text, which re-enters this handler. The flag makes that
            ' nested call exit at its first check, avoiding recursion and a second Modificado.
            _formattingText = True
            AppUtilities.FormatTextBoxInput(CType(sender, TextBox), mCampo.Mensaje.TipoCampo, mCampo.Mensaje.Longitud, False)
            _formattingText = False
        End With
    End Sub
    ''' <summary>
    ''' Valor True makes the controls editable, since SetControlsReadOnly receives Not Valor. It
    ''' also sets _editMode for the edit button and passes the same mode to the five document
    ''' sub-controls.
    ''' </summary>
    Public Sub MostrarGuardar(ByVal Valor As Boolean)
        AppUtilities.SetControlsReadOnly(Me, Not Valor)
        _editMode = Valor
        GetDocument37().MostrarGuardar(Valor)
        GetDocument41().MostrarGuardar(Valor)
        GetDocument20().MostrarGuardar(Valor)
        GetDocument24().MostrarGuardar(Valor)
        GetDocument34().MostrarGuardar(Valor)
    End Sub
    ''' <summary>
    ''' With Nuevo True, Datos is not read and defaults are applied. Otherwise Datos must have at
    ''' least one row, and only row 0 is used.
    ''' </summary>
    Public Sub CargarDatos(ByVal Nuevo As Boolean, ByVal Datos As DataTable)
        _dataLoaded = False
        _loadingData = True
        Try
        If Nuevo Then
            GetRadioButton08().Checked = True
            CreditTypeRadio1.Checked = True
            InterestOptionOne.Checked = True
            GetRadioButtonSlot4().Checked = True
            GetIncludePurchasesOption().Checked = True
            GetTextBoxSlot25().Text = ResourceStringDecoder.GetString(1884965008)
            FieldText5.Text = ResourceStringDecoder.GetString(1884952675)
            FieldText6.Text = ResourceStringDecoder.GetString(1884965008)
            GetTextBoxSlot4().Text = ResourceStringDecoder.GetString(1884965008)
            CreditValueBox.Text = ResourceStringDecoder.GetString(1884952675)
            GetTextBox012().Text = ResourceStringDecoder.GetString(1884965008)
            ' A new record reads its required fields with id 0, while an existing one passes its
            ' own id at the later call.
            _connection.LeerCamposRequeridos(_companyId, dcTipoObjeto.FormaPago, 0, GetListView14())
            GetDocument37().IndiceConceptoDocumento = 0
            GetDocument41().IndiceConceptoDocumento = 0
            GetDocument20().IndiceConceptoDocumento = 0
            GetDocument24().IndiceConceptoDocumento = 0
            GetDocument34().IndiceConceptoDocumento = 0
            ' GetButton03 keeps a numeric id in its Tag: 0 for a new record, the row's value
            ' otherwise.
            GetButton03().Tag = 0
            LoadListItems(GetListView01(), 1, 0)
            LoadListItems(GetListView03(), 2, 0)
            ' An empty Tag here is what the later step copies into the record when its column is
            ' empty.
            _interestLabelA.Tag = String.Empty
        Else
            Dim Dt As DataRow = Datos.Rows(0)
            Dim Tipo As Long
            ' Tipo is the record id, concatenated into every later query and into the update.
            Tipo = Dt(ResourceStringDecoder.GetString(1884948574))
            _connection.CargarCamposVentana(Me, _collectionItems, Datos, ResourceStringDecoder.GetString(1885003825), False)
            Using Impuestos As DataTable = _connection.Consultar(ResourceStringDecoder.GetString(1885003836) & Tipo & ResourceStringDecoder.GetString(1885004280), True)
                For Each D As DataRow In Impuestos.Rows
                    ' For each query row, the byte-valued column builds a control name that is
                    ' searched for inside GetPanel17. CByte throws for values outside 0 to 255.
                    ' The three identical Find calls look up the same control.
                    If GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004236) & CByte(D(ResourceStringDecoder.GetString(1884950365))), True).Length > 0 Then
                        GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004236) & CByte(D(ResourceStringDecoder.GetString(1884950365))), True)(0).Text = D(ResourceStringDecoder.GetString(1884948583))
                        GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004236) & CByte(D(ResourceStringDecoder.GetString(1884950365))), True)(0).Tag = CLng(D(ResourceStringDecoder.GetString(1884949251)))
                        ' A companion ocxConceptoDocumento with a second prefix and the same
                        ' number must exist whenever the first control does, or the index and cast
                        ' fail.
                        CType(GetPanel17().Controls.Find(ResourceStringDecoder.GetString(1885004192) & CByte(D(ResourceStringDecoder.GetString(1884950365))), True)(0), ocxConceptoDocumento).IndiceConceptoDocumento = D(ResourceStringDecoder.GetString(1884957588))
                    End If
                Next
            End Using
            GetButton03().Tag = CLng(Dt(ResourceStringDecoder.GetString(1884971594)))
            GetButton03().Text = DataQueries.GetShortNameById(_connection, CLng(Dt(ResourceStringDecoder.GetString(1884971594))))
            _connection.LeerCamposRequeridos(_companyId, dcTipoObjeto.FormaPago, Tipo, GetListView14())

            ' This query and the next differ only in one number, 32 or 41, and fill the entry list
            ' and the exit list respectively.
            Using Entradas As DataTable = _connection.Consultar(ResourceStringDecoder.GetString(1885004211) & Tipo & _
                  ResourceStringDecoder.GetString(1884952355) & 21 & ResourceStringDecoder.GetString(1884969173) & 9 & _
                  ResourceStringDecoder.GetString(1884968959) & 32 & ResourceStringDecoder.GetString(1884972450), True)
                ' Clearing first keeps a reload from duplicating items.
                GetEntryTaxList().Items.Clear()
                For Each Fila As DataRow In Entradas.Rows
                    Dim nNode As New System.Windows.Forms.ListViewItem
                    With nNode
                        .Text = Fila(ResourceStringDecoder.GetString(1884949251))
                        .Tag = CLng(Fila(ResourceStringDecoder.GetString(1884948574)))
                        ' Each item's Tag holds the id as a Long, and its Name is a prefix plus
                        ' that id, so items can be found by key.
                        .Name = ResourceStringDecoder.GetString(1884950503) & Fila(ResourceStringDecoder.GetString(1884948574))
                    End With
                    GetEntryTaxList().Items.Add(nNode)
                Next
            End Using

            Using Salidas As DataTable = _connection.Consultar(ResourceStringDecoder.GetString(1885004211) & Tipo & _
                      ResourceStringDecoder.GetString(1884952355) & 21 & ResourceStringDecoder.GetString(1884969173) & 9 & _
                      ResourceStringDecoder.GetString(1884968959) & 41 & ResourceStringDecoder.GetString(1884972450), True)
                GetExitTaxList().Items.Clear()
                For Each Fila As DataRow In Salidas.Rows
                    Dim nNode As New System.Windows.Forms.ListViewItem
                    With nNode
                        .Text = Fila(ResourceStringDecoder.GetString(1884949251))
                        .Tag = CLng(Fila(ResourceStringDecoder.GetString(1884948574)))
                        .Name = ResourceStringDecoder.GetString(1884950503) & Fila(ResourceStringDecoder.GetString(1884948574))
                    End With
                    GetExitTaxList().Items.Add(nNode)
                Next
            End Using
            ' Both lists are filled as for a new record, but with the record id instead of 0.
            LoadListItems(GetListView01(), 1, Tipo)
            LoadListItems(GetListView03(), 2, Tipo)
        End If

        ' Runs after the fields are filled, for both new and existing records, so visibility
        ' matches the loaded values.
        MostrarOcultar()

        If Not Nuevo Then
            Dim mDato As DataRow = Datos.Rows(0)
            ' When this column is empty, the value from _interestLabelA.Tag is written both into
            ' the DataRow and, through Ejecutar, into the database row matching the record id.
            If CStr(mDato.Item(ResourceStringDecoder.GetString(1885004034))) = "" Then
                mDato.Item(ResourceStringDecoder.GetString(1885004034)) = _interestLabelA.Tag
                _connection.Ejecutar(ResourceStringDecoder.GetString(1885004044) & CStr(_interestLabelA.Tag) & ResourceStringDecoder.GetString(1885011690) & CLng(mDato.Item(ResourceStringDecoder.GetString(1884948574))), False)
            End If
        End If

        ' Both flags are reset even if a step above throws, so later edits still raise Modificado.
        Finally
        ' Set in Finally, so OnTextBoxChanged resumes reacting even after a failed load.
        _loadingData = False
        _dataLoaded = True
        End Try
    End Sub
End Class
