''' <summary>
''' Edits one addenda header record: a customer plus four text parts that are stored together in the
''' single column Descripcion_Explicacion, joined by "&lt;+&gt;", with the last part required to be
''' well-formed XML. Cargar builds the window, and FichaClick loads tab 1 from the database once.
''' After that, edits to the customer or text boxes flag the tab. Guardar validates and then writes
''' the tab, and a new record is rekeyed to the identifier the database assigns. Lock marks a tab as
''' loaded, and flag marks it as changed; Cancelar and CargarFichasDatos use these to decide whether
''' to reload.
''' </summary>
Public Class frmAddenda
    Inherits frmDatos


    ''' <summary>
    ''' Only tab 0 is built here; the data tab is filled later, when FichaClick selects it.
    ''' </summary>
    Public Overrides Sub Cargar(ByVal mIndice As Long, ByVal mEmpresa As Long, ByVal Opcion1 As Long, ByVal Opcion2 As Long, ByVal mTipoObjetoPropietario As DrataLor.Estructuras.dcTipoObjeto)
        MyBase.Cargar(mIndice, mEmpresa, Opcion1, Opcion2, mTipoObjetoPropietario)

        ' Cargar Ventana
        CargarFichas(0)

        TerminarCarga()

        TituloVentana(NotesBox)


    End Sub

#Region " Control de Ventana "

    Protected Overrides Sub FichaClick(ByVal mBoton As String, ByVal IndiceContenido As Long)
        ' Cargando stays True while controls are filled, so change handlers that check it do not
        ' treat the loaded values as user edits.
        Cargando = True

        CargarFichas(IndiceContenido)
        CargarFichasDatos(IndiceContenido)

        Select Case IndiceContenido

            Case 1
                FormManager.Functions.DarFoco(NotesBox, False)

        End Select

        Cargando = False

        MyBase.FichaClick(mBoton, IndiceContenido)

    End Sub
    Private Sub CargarFichas(ByVal IndiceContenido As Long)
        Dim i As Integer

        If IndiceContenido = 0 Then
            BotonGeneral(Toolbar)

            ' The configuration entry is added only when the record list is empty, so reopening
            ' the window does not duplicate it.
            If GetRecordList().GetItemCount() = 0 Then AgregarMenuConfig("Configuración", 1, 1)

            CustomerCode.Iniciar(FormManager.Connection, My.Application.Info, Empresa, DrataLor.Estructuras.dcTipoObjeto.Cliente, False, False)

            MostrarGuardar(False)

        Else

            ' Only references 1, 4, 12 and 13 are offered as insertable entries, with their text
            ' read from the screen's language messages.
            ItemList.Items.Clear()

            For i = 1 To 13
                Select Case i

                    Case 1, 4, 12, 13
                        ItemList.Items.Add(New DrataLor.Estructuras.celValores(i, FormManager.Languages.MensajePantallaReferencia(Nombre, "lstControlDinamico", i, String.Empty), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                End Select
            Next

            ' A tab that is already enabled is left as is, so enabling happens only once per tab.
            If GetRecordList().IsEnabledById(IndiceContenido) Then Exit Sub
            GetRecordList().SetEnabledById(IndiceContenido, True)
        End If

    End Sub


#Region " Fichas Datos "

    Private Sub CargarFichasDatos(ByVal IndiceContenido As Long)
        Dim Datos As DataTable

        ' A locked tab is already loaded or holds pending edits, so it is not read again until
        ' Cancelar unlocks it.
        If GetRecordList().IsLockedById(IndiceContenido) Then Exit Sub

        ' A new record has nothing to read, so the tab is only built, marked unchanged and locked,
        ' and Save is shown at once.
        If Nuevo Then
            CargarFichas(1)
            GetRecordList().SetFlaggedById(1, False)
            GetRecordList().SetLockedById(1, True)
            MostrarGuardar(True)
        Else

            Select Case IndiceContenido

                Case 1
                    Datos = FormManager.Connection.Consultar("Opcion_Encabezado_Id = " & Indice, True)
                    Try
                        FormManager.Connection.CargarCamposVentana(Me, Campos, Datos, "Encabezado", False)
                        With Datos.Rows(0)

                            CustomerCode.IndiceCliente = CLng(.Item("Cliente_ID"))

                            ' The stored value is split back into the four boxes. For example,
                            ' "A<+>B" gives First=A, Second=B and empty Extra and Notes. A value
                            ' with no "<+>" leaves all four boxes untouched, and a "<+>" typed
                            ' inside a box shifts the parts that follow it.
                            Dim Descripcion() As String = Split(CStr(.Item("Descripcion_Explicacion")), "<+>")
                            If Descripcion.Length > 1 Then
                                FirstBox.Text = Descripcion(0)
                                SecondBox.Text = Descripcion(1)
                                ExtraBox.Text = If(Descripcion.Length > 2, Descripcion(2), String.Empty)
                                NotesBox.Text = If(Descripcion.Length > 3, Descripcion(3), String.Empty)
                            End If

                        End With
                    Finally
                        If Datos IsNot Nothing Then Datos.Dispose()
                    End Try

            End Select

            GetRecordList().SetFlaggedById(IndiceContenido, False)

            GetRecordList().SetLockedById(IndiceContenido, True)
        End If

    End Sub

    Protected Overrides Function Guardar() As Boolean
        ' A new record whose tab was never edited has nothing to save, so the save is refused.
        If Nuevo And Not GetRecordList().IsFlaggedById(1) Then Return False

        If Not GuardarFichasDatos(1) Then Return False
        If Not GuardarFichas(1) Then Return False

        If Nuevo Then
            'Nuevo registro
            Nuevo = False
            ' Indice now holds the key that GuardarFichas read back from the database, so the open
            ' form is registered under it instead of under 0.
            FormManager.RekeyForm(Me.Name, Empresa, Indice, 0)
        End If

        MostrarGuardar(False)

        GetRecordList().SetFlaggedById(1, False)

        Return MyBase.Guardar()
    End Function
    Private Function GuardarFichasDatos(ByVal IndiceContenido As Long) As Boolean


        ' An unchanged tab counts as valid and is skipped.
        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True

        Select Case IndiceContenido

            Case 1

                Dim EsquemaValido As DrataLor.Estructuras.ValidacionCampo = FormManager.Connection.ValidarCamposVentana(Me, Campos, "Encabezado", False)
                If Not EsquemaValido.Valido Then
                    ' The tab that holds the invalid field is selected first, so that the focus
                    ' call below can reach that control.
                    GetRecordList().SelectByNumber(EsquemaValido.IndiceContenido)

                    MsgBox(FormManager.Variables.MostrarSistema("37", EsquemaValido.MensajeError), MsgBoxStyle.Information, "Información")
                    FormManager.Functions.DarFoco(EsquemaValido.Objeto, True)

                    Return False
                End If

                Try
                    ' NotesBox is loaded as UTF-8 XML only to check that it parses. Empty or
                    ' malformed text makes Load throw, which shows the message and cancels the
                    ' save. The XmlResolver is set to Nothing so that external references are not
                    ' resolved.
                    Using FichaOcultaBase As New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(NotesBox.Text))
                        Dim FichaOculta As New System.Xml.XmlDocument
                        FichaOculta.XmlResolver = Nothing
                        FichaOculta.Load(FichaOcultaBase)
                        Dim FichaEsquema As System.Xml.XmlElement = FichaOculta.DocumentElement

                    End Using
                Catch
                    MsgBox(FormManager.Languages.MensajePantallaReferencia(Nombre, "txtConfiguracion", 1, String.Empty), MsgBoxStyle.Information, "Información")
                    Return False
                End Try
        End Select


        Return True
    End Function
    Private Function GuardarFichas(ByVal IndiceContenido As Long) As Boolean
        Dim Datos As DataTable
        Dim Dato As DataRow


        If Not GetRecordList().IsFlaggedById(IndiceContenido) Then Return True
        Select Case IndiceContenido

            Case 1
                Datos = FormManager.Connection.Consultar("Opcion_Encabezado_Id = " & Indice, "Direccion_ID", True, True)
                Try
                    ' A new row takes the connection's default values before the company is set,
                    ' so these defaults do not overwrite Empresa_ID.
                    If Nuevo Then
                        Dato = Datos.NewRow
                        Datos.Rows.Add(Dato)

                        FormManager.Connection.ValoresPredeterminados(Datos, Dato)

                        Dato.Item("Empresa_ID") = Empresa
                    Else
                        Dato = Datos.Rows(0)
                    End If
                    Dato.Item("Cliente_ID") = CustomerCode.IndiceCliente

                    Dim Nombre(3) As String
                    Nombre(0) = FirstBox.Text
                    Nombre(1) = SecondBox.Text
                    Nombre(2) = ExtraBox.Text
                    Nombre(3) = NotesBox.Text

                    ' The four boxes are joined in the same order in which CargarFichasDatos
                    ' splits them, for example "A","B","","<x/>" becomes "A<+>B<+><+><x/>".
                    Dato.Item("Descripcion_Explicacion") = Join(Nombre, "<+>")

                    FormManager.Connection.GuardarCamposVentana(Me, Campos, Datos, "Encabezado", False)
                    FormManager.Connection.Guardar("Direccion_ID", True)

                    ' The key is read only after Guardar, so a new row gets the identifier the
                    ' database assigned and not a provisional one.
                    Indice = CLng(Dato.Item("Opcion_Encabezado_Id"))

                    ' The matching entry in the record list is updated with the customer's code
                    ' and name.
                    ActualizarListaDatos(Indice, CustomerCode.CodigoCliente, CustomerCode.RazonSocial, String.Empty, String.Empty, String.Empty, String.Empty)

                    Dato = Nothing

                Finally
                    If Datos IsNot Nothing Then Datos.Dispose()
                End Try


        End Select

        Return True
    End Function


#End Region

    Public Overrides Sub Modificar(ByVal IndiceContenido As Long)

        Select Case IndiceContenido

            Case 1
                ' Entering edit mode on tab 1 places the cursor in the XML text and selects all of
                ' it.
                FormManager.Functions.DarFoco(NotesBox, False)
                NotesBox.SelectAll()
        End Select

        MostrarGuardar(True)
    End Sub

    Protected Overrides Sub Cancelar()

        ' Only a changed tab is reverted: unlocking it lets CargarFichasDatos read the stored
        ' values again over the edits.
        If GetRecordList().IsFlaggedById(1) Then
            GetRecordList().SetLockedById(1, False)
            CargarFichasDatos(1)
        End If

        MostrarGuardar(False)
    End Sub

    Protected Overrides Sub Texto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MyBase.Texto_TextChanged(sender, e)

        Dim txtTexto As TextBox = CType(sender, TextBox)

        If txtTexto.ReadOnly Or Cargando Or Not Cargado Then Exit Sub
        If txtTexto.Tag Is Nothing Then Exit Sub

    End Sub
    Private Sub ComboModificado(ByVal sender As Object, ByVal e As Boolean) Handles CustomerCode.Modificado

        ' Changing the customer marks tab 1 as modified, so Guardar will write it.
        GetRecordList().SetFlaggedById(1, True)
    End Sub


    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        ' The customer control shows or hides its own editing state together with the form's Save
        ' button.
        CustomerCode.MostrarGuardar(Valor, False)

        MyBase.MostrarGuardar(Valor)
    End Sub

#End Region

    Private Sub ItemList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItemList.DoubleClick

        ' A double click with nothing selected is ignored.
        If ItemList.SelectedIndex = -1 Then Exit Sub
        Dim ValSeleccionado As String = CType(ItemList.SelectedItem, DrataLor.Estructuras.celValores).ColN(1)

        ' The text up to and including the first ">" is inserted at the NotesBox caret. For
        ' example, "<Campo> texto" inserts "<Campo>". Text without ">" gives IndexOf = -1, so the
        ' insert is empty.
        Dim Insertar As String = ValSeleccionado.Substring(0, ValSeleccionado.IndexOf(">") + 1)
        NotesBox.Text = NotesBox.Text.Insert(NotesBox.SelectionStart, Insertar)
    End Sub

    Private Sub ItemList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ItemList.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Edits in these three boxes mark tab 1 as modified, which enables its save.
    ''' </summary>
    Private Sub TextoModificado(ByVal sender As Object, ByVal e As System.EventArgs) Handles FirstBox.TextChanged, SecondBox.TextChanged, ExtraBox.TextChanged
        GetRecordList().SetFlaggedById(1, True)
    End Sub
End Class
