' Runs the company editing form: it loads each numbered group of the record list on demand,
' validates the groups that changed, and saves them to the database. Two flags per group carry the
' shared state. The lock flag means the group's controls already hold current data, and RestoreTab
' sets it while Cancelar clears it to force a reload. The flagged flag means the group changed,
' and change handlers or a new record set it so that ValidateTab and SaveTab act on that group.
' Guardar validates groups 1, 2 and 4 first, then saves group 1 before group 4, because group 1
' sets Indice and group 4 uses it.
Imports System.IO
Imports DrataLor
Imports DrataLor.Estructuras

Partial Public Class frmEmpresa
  Inherits frmDatos

  'OK
  Private Sub LoadTab(ByVal Grupo As Long)
    ' Grupo 0 runs the one-time setup of the form, and any other value prepares that group's
    ' controls.
    If Grupo = 0 Then
      AddObjectMessages()

      BotonGeneral(GetGeneralButtons())

      'Menú configuración
      If GetRecordList().GetItemCount() = 0 Then
        ' Menu entries 1, 2 and 4 are always added. Entry 3 is added only for an existing record,
        ' and Guardar adds it once a new record has been saved.
        AgregarMenuConfig(StringDecoder.Decode(-2072621196), 1, 1)
        AgregarMenuConfig(StringDecoder.Decode(-2072628485), 2, 2)
        AgregarMenuConfig(StringDecoder.Decode(-2072628497), 4, 4)
        If Not Nuevo Then
          AgregarMenuConfig(StringDecoder.Decode(-2072628513), 3, 3)
        End If
      End If

      MostrarGuardar(False)

      '
      GetHeaderPanel().BackColor = AppGlobals.Colors.FondoMarco

      'Cargar catalogos generales
      GetHtmlViewer().Cargar(dcTipoObjeto.dctEmpresa)

      GetResultGrid().RowsDefaultCellStyle.SelectionBackColor = AppGlobals.Colors.FondoMarco
      GetResultGrid().RowsDefaultCellStyle.SelectionForeColor = AppGlobals.Colors.TextoMarco
      GetResultGrid().RowsDefaultCellStyle.Font = New Font(GetResultGrid().RowsDefaultCellStyle.Font, FontStyle.Bold)

      GetDetailPanel().BackColor = AppGlobals.Colors.FondoMarco
      GetSearchPanel().BackColor = AppGlobals.Colors.FondoMarco

      GetFiscalCatalog().Iniciar(AppGlobals.Connection, StringDecoder.Decode(-2072628541))

      ' The catalog panel is shown only when the connection reports EsServidor.
      GetCatalogPanel().Visible = AppGlobals.Connection.EsServidor
    Else
      ' Enabling the group also marks it as prepared, so a later call for the same group returns
      ' here and does nothing.
      If GetRecordList().IsEnabledById(Grupo) Then Exit Sub

      GetRecordList().SetEnabledById(Grupo, True)

      Select Case Grupo
        Case 3 : GetDocumentation47().Iniciar(My.Application.Info, Indice, dcTipoObjeto.dctEmpresa)
        Case 4
          ' The column is built only while the grid has none. Tag 1 is set once the grid is
          ' configured.
          If GetResultGrid().ColumnCount = 0 Then
            Dim dgv As DataGridView = GetResultGrid()
            ' The column is created 30 pixels narrower than the grid, and the next lines switch it
            ' to Fill so that it takes the remaining width.
            AppGlobals.Languages.AgregarColumna(Nombre, dgv, StringDecoder.Decode(-2072638167), 0, GetResultGrid().Width - 30, DataGridViewContentAlignment.NotSet, tvTipoCampo.tvCadena, 0, String.Empty)
            SetResultGrid(dgv)
            GetResultGrid().Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            GetResultGrid().Tag = 1
          End If

      End Select
    End If

  End Sub

  Public Overloads Overrides Sub GeneralHabilitado(ByVal Valor As Boolean)
    MyBase.GeneralHabilitado(Valor)

  End Sub

  'OK
  Private Sub RestoreTab(ByVal Grupo As Long)
    ' A locked group already shows current data, so it is not restored again until Cancelar
    ' unlocks it.
    If GetRecordList().IsLockedById(Grupo) Then Exit Sub

    ' For a new record the Grupo argument is ignored. Groups 1, 2 and 4 are all prepared and reset
    ' to defaults at once.
    If Nuevo Then
      '
      GetCheckBox33().Checked = True
      GetDatePicker().Checked = False
      '
      LoadTab(1)
      LoadTab(2)
      LoadTab(4)
      ' The four numeric boxes get the same default text, and ValidateTab later checks them
      ' against a limit of 6.
      GetTextBox44().Text = StringDecoder.Decode(-2072638170)
      GetTextBox42().Text = StringDecoder.Decode(-2072638170)
      GetTextBox38().Text = StringDecoder.Decode(-2072638170)
      GetFourthTextBox().Text = StringDecoder.Decode(-2072638170)
      GetNameTextBox().Text = StringDecoder.Decode(-2072638170)
      GetAddressTextBox().Text = StringDecoder.Decode(-2072638170)
      GetStartDateControl().Text = StringDecoder.Decode(-2072638178)
      GetFiscalCatalog().CodigoFiscal = String.Empty
      GetThirdOptionRadio().Checked = True

      'Checando que renglones se van a cargar sin importar que esten deshabilitados
      GetRecordList().SetFlaggedById(1, False)
      GetRecordList().SetFlaggedById(2, True)
      GetRecordList().SetFlaggedById(4, True)

      ' Locking all three groups stops later RestoreTab calls from overwriting the defaults just
      ' set.
      GetRecordList().SetLockedById(1, True)
      GetRecordList().SetLockedById(2, True)
      GetRecordList().SetLockedById(4, True)

      MostrarGuardar(True)

    Else
      Select Case Grupo
        Case 1
          Dim drd As DataTable
          Try
            drd = AppGlobals.Connection.Consultar(StringDecoder.Decode(-2072638195) & Indice, True)
            AppGlobals.Connection.CargarCamposVentana(Me, Campos, drd, StringDecoder.Decode(-2072638112), True)
            ' Reads only the first row, so the query for Indice must return at least one row.
            With drd.Rows(0)
              GetFiscalCatalog().CodigoFiscal = CStr(.Item(StringDecoder.Decode(-2072638115)))
              GetNoteTextBox().Text = CStr(.Item(StringDecoder.Decode(-2072638121)))

              GetDatePicker().Value = CDate(.Item(StringDecoder.Decode(-2072638143)))
              ' The stored byte becomes the check state: 1 means checked, and any other value
              ' means unchecked.
              GetDatePicker().Checked = CByte(.Item(StringDecoder.Decode(-2072638021))) = 1
            End With
          Finally
            If drd IsNot Nothing Then
              drd.Dispose()
            End If
          End Try

        Case 2
          'Cargar Logotipo
          Dim dt As DataTable
          Try
            dt = AppGlobals.Connection.Consultar(StringDecoder.Decode(-2072638027) & Indice & StringDecoder.Decode(-2072638069) & CByte(1), True)
            ' With no stored logo row, the viewer keeps its current content.
            If dt.Rows.Count > 0 Then
              GetHtmlViewer().ContenidoBin(1) = CType(dt.Rows(0).Item(StringDecoder.Decode(-2072616119)), Byte())
            End If
          Finally
            If dt IsNot Nothing Then dt.Dispose()
          End Try

        Case 3
          'Llenar Firmas
          GetDocumentation47().AgregarDocumentos(dcTipoObjeto.dctEmpresa, Indice, 0, 0, 0, True)

        Case 4
          LoadRows()
      End Select

      ' After a reload the group matches the database, so it is marked unchanged and locked.
      GetRecordList().SetFlaggedById(Grupo, False)
      GetRecordList().SetLockedById(Grupo, True)
    End If

  End Sub

  'OK
  Protected Overrides Function Guardar() As Boolean

    'No hay renglones por guardar
    If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Return False

    'Validar
    If Not ValidateTab(1) Then Return False
    ' ValidateTab has no branch for group 2, so this check always passes. The logo belongs to
    ' group 2, but SaveTab(1) writes it.
    If Not ValidateTab(2) Then Return False
    If Not ValidateTab(4) Then Return False

    ' The caption shows a status message during the save and is put back when the save ends.
    Dim sTexto As String = Text
    ' The original caption is kept in sTexto and put back on every exit path below, including the
    ' exception path.
    Text = AppGlobals.Variables.MostrarSistema(StringDecoder.Decode(-2072616734), 9)

    'Inicar transaccion
    AppGlobals.Connection.Ejecutar(StringDecoder.Decode(-2072623896), False)
    Try

    ' SaveTab(1) must run first. For a new record it assigns Indice, and SaveTab(4) needs Indice
    ' to store and look up its rows.
    If Not SaveTab(1) Then
      AppGlobals.Connection.Ejecutar(StringDecoder.Decode(-2072613399), False)
      Text = sTexto
      Return False
    End If

    If Not SaveTab(4) Then
      AppGlobals.Connection.Ejecutar(StringDecoder.Decode(-2072613399), False)
      Text = sTexto
      Return False
    End If

    '
    SaveTab(2)
    Catch
      ' Any exception runs the same command as the False returns, restores the caption and
      ' rethrows the error to the caller.
      AppGlobals.Connection.Ejecutar(StringDecoder.Decode(-2072613399), False)
      Text = sTexto
      Throw
    End Try
    ' This command runs only after SaveTab(1) and SaveTab(4) have both returned True without an
    ' exception.
    AppGlobals.Connection.Ejecutar(StringDecoder.Decode(-2072623612), False)

    Text = sTexto

    ' Once the new record exists, it gets the same menu and selection as an existing one.
    ' RekeyForm receives the Indice that SaveTab(1) assigned.
    If Nuevo Then
      Nuevo = False

      AgregarMenuConfig(StringDecoder.Decode(-2072628513), 3, 3)

      'Nueva empresa. Permitir duplicar
      GetRecordList().SetHighlighted(True)

      GetRecordList().SelectByNumber(1)

      AppGlobals.RekeyForm(Me.Name, Empresa, Indice, 0)
    End If

    MostrarGuardar(False)

    'Renglones no modificados
    GetRecordList().SetFlaggedById(1, False)
    GetRecordList().SetFlaggedById(2, False)
    GetRecordList().SetFlaggedById(4, False)

    ' All groups are cleared as unchanged before the base class finishes the save.
    Return MyBase.Guardar()

  End Function

  'OK
  Private Function ValidateTab(ByVal Grupo As Long) As Boolean
    ' An unchanged group is treated as valid without running any checks.
    If Not GetRecordList().IsFlaggedById(Grupo) Then Return True

    Dim nCodigo As String
    Select Case Grupo
      Case 1
        ' This box is set to checked before the field validation runs, so the validated and saved
        ' values always include it as checked.
        GetDefaultCheckBox().Checked = True

        'Validar campos del boxbuilder
        Dim vdr As ValidacionCampo

        vdr = AppGlobals.Connection.ValidarCamposVentana(Me, Campos, StringDecoder.Decode(-2072638112), False)

        If Not vdr.Valido Then
          GetRecordList().SelectByNumber(vdr.IndiceContenido)
          MsgBox(AppGlobals.Variables.MostrarSistema(StringDecoder.Decode(-2072623998), CInt(vdr.MensajeError)), vbInformation, StringDecoder.Decode(-2072613549))
          AppGlobals.Functions.DarFoco(vdr.Objeto, True)
          Return False
        End If

        ' Val reads the leading number of each text. "7" gives 7 and fails, "6" passes, and
        ' non-numeric text gives 0 and passes. A failure selects group 2 and focuses TextBox44.
        If Val(GetTextBox44().Text) > 6 Or _
           Val(GetTextBox42().Text) > 6 Or _
           Val(GetTextBox38().Text) > 6 Or _
           Val(GetFourthTextBox().Text) > 6 Then
          GetRecordList().SelectByNumber(2)
          AppGlobals.Functions.DarFoco(GetTextBox44(), False)
          MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072623920), 1, String.Empty), vbInformation, StringDecoder.Decode(-2072613549))
          Return False
        End If

        ' The folder check runs only on a server connection and only when the date picker is
        ' checked.
        If AppGlobals.Connection.EsServidor Then
          If GetDatePicker().Checked Then
            'Validar directorio de imagenes, importante para el envio
            If GetNoteTextBox().Text.EndsWith(StringDecoder.Decode(-2072613486)) Then
              GetNoteTextBox().Text = GetNoteTextBox().Text.Substring(0, GetNoteTextBox().Text.Length - 1)
            End If
            nCodigo = GetNoteTextBox().Text
            ' When the marker string is present, the text is cut at the marker's position minus
            ' one. The marker and the character just before it are both dropped.
            If nCodigo.Contains(StringDecoder.Decode(-2072623399)) Then
              'Tomar solo el URL
              nCodigo = nCodigo.Substring(0, GetNoteTextBox().Text.IndexOf(StringDecoder.Decode(-2072623399)) - 1)
            End If
            ' The path is checked on the local file system. If the folder does not exist, the save
            ' stops with message 2.
            If Not Directory.Exists(nCodigo) Then
              MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, StringDecoder.Decode(-2072623920), 2, String.Empty), vbInformation, StringDecoder.Decode(-2072613549))
              Return False
            End If
          End If
        End If

      Case 4
        Dim ctl As RecordEditorControl2
        ' The loop variable is typed, so every control in the grid panel must be a
        ' RecordEditorControl2. Any other type would raise an InvalidCastException. The check
        ' stops at the first invalid editor and selects its row.
        For Each ctl In GetGridPanel().Controls
          If Not ctl.ValidateInput() Then
            GetRecordList().SelectByNumber(4)
            SelectRowById(ctl._currentId)
            Return False
          End If
        Next
    End Select

    Return True
  End Function

  'OK
  Private Function SaveTab(ByVal Grupo As Long) As Boolean
    If Not GetRecordList().IsFlaggedById(Grupo) Then Return True

    Select Case Grupo
      Case 1
        Dim drd As DataRow
        Dim blEmpresaPrueba As Boolean = False

        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.Decode(-2072638195) & Indice, StringDecoder.Decode(-2072623920), True, True)
          ' A new record gets a fresh row filled with default values. An existing record edits the
          ' first row returned for Indice.
          If Nuevo Then
            drd = dt.NewRow()
            dt.Rows.Add(drd)
            AppGlobals.Connection.ValoresPredeterminados(dt, drd)
          Else
            drd = dt.Rows(0)
          End If

          drd(StringDecoder.Decode(-2072638115)) = GetFiscalCatalog().CodigoFiscal
          drd(StringDecoder.Decode(-2072629344)) = 1

          AppGlobals.Connection.GuardarCamposVentana(Me, Campos, dt, StringDecoder.Decode(-2072638112), True)

          drd(StringDecoder.Decode(-2072637979)) = SessionManager.EncodeText(clsIdiomas.MostrarCatalogoFiscal(AppGlobals.Connection, StringDecoder.Decode(-2072628541), GetFiscalCatalog().CodigoFiscal, String.Empty, True))
          drd.Item(StringDecoder.Decode(-2072638121)) = GetNoteTextBox().Text

          ' The flag is raised only when the date or the check state differs from the stored
          ' values and the picker is now checked. For example, stored 0 with the picker checked
          ' sets it. Stored 1 with the same date and the picker unchecked does not.
          If CDate(drd.Item(StringDecoder.Decode(-2072638143))) <> GetDatePicker().Value Or Not (CByte(drd.Item(StringDecoder.Decode(-2072638021))) = CByte(IIf(GetDatePicker().Checked, 1, 0))) Then
            If GetDatePicker().Checked Then
              blEmpresaPrueba = True
            End If
          End If

          drd.Item(StringDecoder.Decode(-2072638143)) = GetDatePicker().Value
          drd.Item(StringDecoder.Decode(-2072638021)) = IIf(GetDatePicker().Checked, 1, 0)

          AppGlobals.Connection.Guardar(StringDecoder.Decode(-2072623920), True)

          ' Indice is read back from the saved row, so a new record receives its key here.
          Indice = CLng(drd.Item(StringDecoder.Decode(-2072614484)))
          drd = Nothing
        End Using

        'Dar de alta actividad por cada empresa
        Dim drw As DataRow
        Dim nExistePlantilla As Integer

        ' An activity is generated for each returned row. nExistePlantilla becomes 0 when the
        ' count query returns zero and 1 otherwise.
        Using dtb As DataTable = AppGlobals.Connection.Consultar(StringDecoder.Decode(-2072637985) & 15 & StringDecoder.Decode(-2072638447) & Indice & StringDecoder.Decode(-2072638461), True)
          For Each drw In dtb.Rows
            nExistePlantilla = -1
            Using dtbMovimiento As DataTable = AppGlobals.Connection.Consultar(StringDecoder.Decode(-2072638379) & CStr(drw(StringDecoder.Decode(-2072638336))) & StringDecoder.Decode(-2072638213) & Indice & StringDecoder.Decode(-2072622648) & 15 & StringDecoder.Decode(-2072623046), True)
              If CLng(dtbMovimiento.Rows(0).Item(StringDecoder.Decode(-2072625316))) = 0 Then
                nExistePlantilla = 0
              Else
                nExistePlantilla = 1
              End If
            End Using
            AppGlobals.Connection.GenerarActividadParametro(Indice, CLng(drw(StringDecoder.Decode(-2072630672))), Indice, dcTipoObjeto.dctEmpresa, 0, StringDecoder.Decode(-2072638227) & GetTextBox3().Text, acTipoActividad.acAltaMovimiento, nExistePlantilla)
          Next
        End Using

        Using dtb2 As DataTable = AppGlobals.Connection.Consultar(StringDecoder.Decode(-2072638027) & Indice & StringDecoder.Decode(-2072638069) & CByte(1), StringDecoder.Decode(-2072623920), True, True)
          drd = Nothing
          ' The logo row is created only if the query finds none for Indice. A new row gets its
          ' defaults, the owner Indice and the company signature type in two fields.
          If dtb2.Rows.Count = 0 Then
            drd = dtb2.NewRow
            dtb2.Rows.Add(drd)

            AppGlobals.Connection.ValoresPredeterminados(dtb2, drd)
            drd.Item(StringDecoder.Decode(-2072623281)) = Indice
            drd.Item(StringDecoder.Decode(-2072623971)) = crTipoFirma.dtTipoFirmaEmpresa
            drd.Item(StringDecoder.Decode(-2072623181)) = crTipoFirma.dtTipoFirmaEmpresa

          Else
            drd = dtb2.Rows(0)

          End If
          drd.Item(StringDecoder.Decode(-2072616119)) = GetHtmlViewer().ContenidoBin(1)

          AppGlobals.Connection.Guardar(StringDecoder.Decode(-2072623920), True)
        End Using

        ' The extra command runs only when the date check above found a change with the picker
        ' checked.
        If blEmpresaPrueba Then
          AppGlobals.Connection.Ejecutar(StringDecoder.Decode(-2072637644), False)
        End If

        ' After the rows are stored, the workflow, the desktop data list and the profile are
        ' updated with the same Indice.
        WorkflowRunner.ProcessObject(Indice, TipoObjetoPropietario, Me)

        'Actualizar empresa en lista de carga desktop
        ActualizarListaDatos(Indice, GetTextBox3().Text, GetTextBox29().Text, GetTextBox5().Text, String.Empty, _
                             String.Empty, String.Empty)

        AppGlobals.Home.ApplyProfile(True)

      Case 4
        Dim ctl As RecordEditorControl2

        ' dt holds the group's stored rows from before the edit. After each editor saves,
        ' ProcesarEliminados compares dt with the grid to handle rows that were removed.
        Using dt As DataTable = AppGlobals.Connection.Consultar(StringDecoder.Decode(-2072637678) & Indice & StringDecoder.Decode(-2072637615), True)
          For Each ctl In GetGridPanel().Controls
            ctl.SaveRecord(Indice)
          Next

          AppGlobals.Connection.ProcesarEliminados(GetResultGrid(), dt, StringDecoder.Decode(-2072637517), StringDecoder.Decode(-2072614484))
        End Using

        ' The rows are reloaded so that the grid shows the keys that were just saved.
        LoadRows()

    End Select

    Return True

  End Function

  'OK
  Public Overrides Sub Modificar(ByVal IndiceContenido As Long)

    Select Case IndiceContenido
      Case 1
        AppGlobals.Functions.DarFoco(GetTextBox3(), False)
        GetTextBox3().SelectAll()
      Case 2
        AppGlobals.Functions.DarFoco(GetCheckBox33(), False)
    End Select

    MostrarGuardar(True)

    ' The record with Indice 1 always has TextBox3 and TextBox5 made read-only when editing
    ' starts.
    If Indice = 1 Then
      GetTextBox3().ReadOnly = True
      GetTextBox5().ReadOnly = True
    End If
  End Sub


  'OK
  Protected Overrides Sub Cancelar()

    ' Each changed group is unlocked so that RestoreTab reloads it. For an existing record,
    ' RestoreTab also clears the group's flag.
    If GetRecordList().IsFlaggedById(1) Then
      GetRecordList().SetLockedById(1, False)
      RestoreTab(1)
    End If

    If GetRecordList().IsFlaggedById(2) Then
      GetRecordList().SetLockedById(2, False)
      RestoreTab(2)
    End If

    If GetRecordList().IsFlaggedById(4) Then
      GetRecordList().SetLockedById(4, False)
      RestoreTab(4)
    End If

    MostrarGuardar(False)

  End Sub

  'OK
  Private Sub MarkDirtyOnChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox33.CheckedChanged, EnabledCheckBox.CheckedChanged, DatePicker.ValueChanged
    ' Events are ignored unless Cargado is True and Cargando is False. This keeps programmatic
    ' loads from marking group 1 as changed.
    If Not Cargado Or Cargando Then Exit Sub

    GetRecordList().SetFlaggedById(1, True)

  End Sub

  'OK
  Private Sub HighlightParentOnChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton35.CheckedChanged, RadioButton36.CheckedChanged, RadioButton37.CheckedChanged, FirstOptionRadio.CheckedChanged, SecondOptionRadio.CheckedChanged, ThirdOptionRadio.CheckedChanged
    If Not Cargado Or Cargando Then Exit Sub

    ' The changed option's container gets a new background color, and group 1 is marked as
    ' changed.
    DirectCast(sender, Control).Parent.BackColor = AppGlobals.Colors.FondoVentana(False)
    GetRecordList().SetFlaggedById(1, True)

  End Sub

  Private Sub AddObjectMessages()
    Dim c As celCampo
    For Each c In Campos
      ' Message controls are created only for fields whose message names this particular object.
      If c.Mensaje.NombreObjeto = StringDecoder.Decode(-2072637550) Then
        AddMessageControls(c.Mensaje)
      End If
    Next
  End Sub

  Private Sub AddMessageControls(ByVal e As celMensaje)
    'Crear nuevas cajas
    Dim txt As New TextBox
    With txt
      .Name = StringDecoder.Decode(-2072637446) & e.NombreContenedor & StringDecoder.Decode(-2072616817) & e.IndiceObjeto
      .Text = String.Empty
      .Font = GetTextBox3().Font
      .Tag = StringDecoder.Decode(-2072626740) & e.Tabla & e.Campo
      ' The boxes stack below TextBox16 in steps of TextBox3's height plus 6. For example, with
      ' TextBox16 Top 10 and Height 20 and TextBox3 Height 20, index 1 is placed at 36 and index 2
      ' at 62.
      .Top = GetTextBox16().Height + GetTextBox16().Top + 6 + (GetTextBox3().Height + 6) * (e.IndiceObjeto - 1)
      .Left = GetTextBox3().Left
      ' The width is 6 pixels per allowed character plus 6, so Longitud 10 gives 66. It is capped
      ' at TextBox3's width.
      .Width = 6 + 6 * e.Longitud
      If .Width > GetTextBox3().Width Then
        .Width = GetTextBox3().Width
      End If
      .BackColor = Color.White
    End With

    'Crear nuevo label
    Dim lbl As New Label
    With lbl
      .Name = StringDecoder.Decode(-2072637467) & e.NombreContenedor & StringDecoder.Decode(-2072616817) & e.IndiceObjeto
      .Width = GetLabel4().Width
      .Height = GetLabel4().Height
      .TextAlign = ContentAlignment.TopRight
      .Text = e.Mensaje
      .Top = txt.Top + 2
      .Left = GetLabel4().Left
      .AutoSize = False
    End With
    ' Both controls are added to Panel2. The label sits 2 pixels below the top of its box and is
    ' right-aligned in Label4's column.
    GetPanel2().Controls.Add(txt)
    GetPanel2().Controls.Add(lbl)
    txt = Nothing
    lbl = Nothing
  End Sub

End Class
