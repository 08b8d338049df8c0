' Routes lookup requests from the form's fields into the shared picker
' `AppGlobals.General.SeleccionGeneral` and applies the picked record back to the form through the
' `AplicarSeleccionado` callback. Each request passes an integer option code, and the callback
' uses that code to choose which field or grid row receives the record. The record's index goes
' into a control's `Tag` and its columns go into `Text` or grid cells, and the form is then
' flagged as modified. `MostrarGuardar` makes several of these fields read-only, so they are
' filled through lookups rather than by typing. The same flow also builds a content panel and
' handles note, message, activity and document buttons before passing the click to the base form.
Partial Public Class frm_alServicio
    Inherits frm_bsProductoServicio


    ''' <summary>
    ''' Nothing opens while `GuardarVisible` is false. The option code in each case (2, 4, 6, 7, 8,
    ''' 9, 11, 12) must match a case in `AplicarSeleccionado`, or the picked value is ignored. The
    ''' target control's current `Tag` is passed as the value to preselect.
    ''' </summary>
    Private Sub ProcesarSeleccion(Seleccion As String, Texto As String)
        Dim Valores As New Collection
        Dim NoEncontrado As Boolean
        If Not GuardarVisible Then Exit Sub
        Select Case Seleccion
            Case StringTable.GetString(-943657172)
                ' `BloqueoPorUso` is checked in this case only; the other lookups do not check it.
                If BloqueoPorUso Then Exit Sub
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.TipoUnidadBasica, Empresa, 0, GetTextBox5().Tag, AddressOf AplicarSeleccionado, True, 2, StringTable.GetString(-943655188) & TipoProducto, Nothing, 0, NoEncontrado, String.Empty, String.Empty, Me, Nothing, False)
                ' `CLng` turns a `Tag` of Nothing into 0, so focus moves to the brand box only
                ' when a positive unit index is stored and `NoEncontrado` is false.
                If CLng(GetTextBox5().Tag) > 0 And Not NoEncontrado Then AppGlobals.Functions.DarFoco(GetBrandBox(), False)
            Case StringTable.GetString(-943647730)
                ' The brand filter is built from the unit box's `Tag`, so the brands offered
                ' depend on the unit chosen before. Unlike the unit lookup, this one passes
                ' `Texto` as the search text.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.Marca, Empresa, 0, GetBrandBox().Tag, AddressOf AplicarSeleccionado, True, 4, StringTable.GetString(-943645482) & CStr(GetTextBox5().Tag), Nothing, 0, NoEncontrado, Texto, String.Empty, Me, Nothing, False)
                If CLng(GetBrandBox().Tag) > 0 And Not NoEncontrado Then GetCurrencyDisplay1().DarFoco()
            Case StringTable.GetString(-943657424)
                ' The three lookups with codes 6, 7 and 8 chain focus from field to field:
                ' `TextBox10`, then the packaging box, then `TextBox8`, then `TextBox7`. Each step
                ' happens only when the lookup did not report `NoEncontrado`.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.Empresa, Empresa, 0, GetTextBox10().Tag, AddressOf AplicarSeleccionado, True, 6, StringTable.GetString(-943655258), Nothing, 0, NoEncontrado, Texto, String.Empty, Me, Nothing, False)
                If Not NoEncontrado Then AppGlobals.Functions.DarFoco(GetPackagingBox(), False)
            Case StringTable.GetString(-943657426)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.Empresa, Empresa, 0, GetPackagingBox().Tag, AddressOf AplicarSeleccionado, True, 7, StringTable.GetString(-943655224), Nothing, 0, NoEncontrado, Texto, String.Empty, Me, Nothing, False)
                If Not NoEncontrado Then AppGlobals.Functions.DarFoco(GetTextBox8(), False)
            Case StringTable.GetString(-943657444)
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.Empresa, Empresa, 0, GetTextBox8().Tag, AddressOf AplicarSeleccionado, True, 8, StringTable.GetString(-943655206), Nothing, 0, NoEncontrado, Texto, String.Empty, Me, Nothing, False)
                If Not NoEncontrado Then AppGlobals.Functions.DarFoco(GetTextBox7(), False)
            Case StringTable.GetString(-943658513)
                ' The single `celValores` parameter added here is disposed by the loop at the end
                ' of the method.
                Valores.Add(New DrataLor.Estructuras.celValores(0, AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), DrataLor.Estructuras.dcSistemas.Producto), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                ' The preselected value is 0 and the not-found argument is the literal False, so
                ' no focus step follows this lookup.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.Clasificacion, Empresa, 0, 0, AddressOf AplicarSeleccionado, True, 9, StringTable.GetString(-943658445), Valores, 0, False, String.Empty, String.Empty, Me, Nothing, False)
            Case StringTable.GetString(-943648276)
                ' The filter joins the byte values 7, 3 and 1 between fixed strings. The owner
                ' passed here is `Me.FindForm` rather than `Me`.
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.CategoriaTipoObjeto, Empresa, 0, GetActionButton().Tag, AddressOf AplicarSeleccionado, True, 11, StringTable.GetString(-943655188) & CByte(7) & StringTable.GetString(-943660922) & CByte(3) & StringTable.GetString(-943673177) & CByte(1), Nothing, 0, False, String.Empty, AppGlobals.Variables.MostrarTipoObjeto(DrataLor.Estructuras.dcTipoObjeto.CategoriaServicio), Me.FindForm, Nothing, False)
            Case StringTable.GetString(-943658665)
                Valores.Add(New DrataLor.Estructuras.celValores(0, AppGlobals.Variables.MostrarSistema(StringTable.GetString(-943710376), DrataLor.Estructuras.dcSistemas.Producto), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                AppGlobals.General.SeleccionGeneral(AddressOf GeneralHabilitado, DrataLor.Estructuras.tsgTipoSeleccion.ProductoEstado, Empresa, 0, GetNameBox().Tag, AddressOf AplicarSeleccionado, True, 12, StringTable.GetString(-943658431) & DrataLor.Estructuras.tsgTipoSeleccion.DatosSistema & StringTable.GetString(-943660208), Valores, 0, False, String.Empty, String.Empty, Me, Nothing, False)
        End Select
        ' `Collection` is 1-based, so `Item(Count)` is the last entry. The loop disposes and
        ' removes entries from the end until none remain, and it is skipped when no case added
        ' parameters.
        Do While Valores.Count > 0
            CType(Valores.Item(Valores.Count), DrataLor.Estructuras.celValores).Dispose()
            Valores.Remove(Valores.Count)
        Loop
    End Sub
    ''' <summary>
    ''' Callback from the picker. The first entry of `Valores` is the chosen record. Setting
    ''' `Interceptar` to True and returning rejects the selection, leaving the target row unchanged.
    ''' </summary>
    Private Sub AplicarSeleccionado(IndiceLinea As Long, Opcion As Integer, Valores As Collection, ByRef Interceptar As Boolean)
        Dim Seleccionado As DrataLor.Estructuras.celValores = Valores.Item(1)
        Dim mCapas As objCaptura.Captura
        Select Case Opcion
            Case 1
                mCapas = GetCaptura1()
                Dim lc As objCaptura.Captura.capLinea
                ' Duplicate rule: if a different row already stores this record's index in its
                ' `Adicional` value, a message is shown and the selection is intercepted. The row
                ' being edited is skipped, so picking the same value again is accepted.
                For Each lc In mCapas.Lineas
                    If lc.Adicional(StringTable.GetString(-943645498)) = Seleccionado.Indice And IndiceLinea <> lc.Index Then
                        MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                        Interceptar = True
                        Exit Sub
                    End If
                Next
                With mCapas
                    Dim i As Integer = IndiceLinea
                    ' Columns 1 and 2 fill the visible cells. The index is kept in `Adicional`,
                    ' which is what the duplicate check above compares.
                    .Valor(StringTable.GetString(-943645498), i) = Seleccionado.ColN(1)
                    .Valor(StringTable.GetString(-943706398), i) = Seleccionado.ColN(2)
                    .Adicional(StringTable.GetString(-943645498), i) = Seleccionado.Indice
                End With
                mCapas = Nothing
                ObtenerFichas().BotonModificando(1) = True
            Case 2
                ' The factor grid is loaded for the text in `TextBox3` and the new unit index. The
                ' brand box `Tag` then takes `IndiceFactorUnidadBasica`, and `LeerTipoUnidad`
                ' refreshes both boxes from their `Tag` values.
                CargarFactorUnidadBasica(GetCaptura3(), GetTextBox3().Text, Seleccionado.Indice)
                GetTextBox5().Tag = Seleccionado.Indice
                GetBrandBox().Tag = IndiceFactorUnidadBasica
                LeerTipoUnidad(GetTextBox5(), Nothing, GetBrandBox(), Nothing)
                ObtenerFichas().BotonModificando(1) = True
            Case 4 ' Marca
                GetBrandBox().Tag = Seleccionado.Indice
                GetBrandBox().Text = Seleccionado.ColN(1)
                ObtenerFichas().BotonModificando(1) = True
            Case 5
                With GetCaptura3()
                    For Each lc As objCaptura.Captura.capLinea In .Lineas
                        ' Same duplicate rule as option 1, applied to `Captura3` under a different
                        ' column key.
                        If lc.Adicional(StringTable.GetString(-943707689)) = Seleccionado.Indice And IndiceLinea <> lc.Index Then
                            MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943717423), 5, String.Empty), MsgBoxStyle.Information, StringTable.GetString(-943712925))
                            Interceptar = True
                            Exit Sub
                        End If
                    Next
                    Dim i As Integer = IndiceLinea
                    .Valor(StringTable.GetString(-943707689), i) = Seleccionado.ColN(1)
                    .Adicional(StringTable.GetString(-943707689), i) = Seleccionado.Indice
                End With
                ObtenerFichas().BotonModificando(1) = True
            Case 6
                GetTextBox10().Tag = Seleccionado.Indice
                ' The shown text is column 1, a separator string, then column 2. Options 7 and 8
                ' build their text the same way.
                GetTextBox10().Text = Seleccionado.ColN(1) & StringTable.GetString(-943711179) & Seleccionado.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 7
                GetPackagingBox().Tag = Seleccionado.Indice
                GetPackagingBox().Text = Seleccionado.ColN(1) & StringTable.GetString(-943711179) & Seleccionado.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 8
                GetTextBox8().Tag = Seleccionado.Indice
                GetTextBox8().Text = Seleccionado.ColN(1) & StringTable.GetString(-943711179) & Seleccionado.ColN(2)
                ObtenerFichas().BotonModificando(1) = True
            Case 9
                GetCodeBox().Text = Seleccionado.ColN(1)
                ObtenerFichas().BotonModificando(1) = True
            Case 11 'Categoria
                GetActionButton().Text = Seleccionado.ColN(1)
                GetActionButton().Tag = Seleccionado.Indice
                ObtenerFichas().BotonModificando(1) = True
            Case 12
                GetNameBox().Text = Seleccionado.ColN(1)
                GetNameBox().Tag = Seleccionado.Indice
                ObtenerFichas().BotonModificando(1) = True
            ' Options 3 and 10 change nothing and do not mark the form modified.
            Case 3
            Case 10
        End Select
        Seleccionado = Nothing
    End Sub

    ''' <summary>
    ''' The base result is returned unchanged. The fields below are set read-only whatever `Valor`
    ''' is, so they change only through the lookups.
    ''' </summary>
    Protected Overrides Function MostrarGuardar(Valor As Boolean) As Boolean
        Valor = MyBase.MostrarGuardar(Valor)
        GetTextBox5().ReadOnly = True
        GetTextBox10().ReadOnly = True
        GetPackagingBox().ReadOnly = True
        GetTextBox8().ReadOnly = True
        GetNameBox().ReadOnly = True
        Return Valor
    End Function

    Private Sub ActualizarHabilitado(Valor As Boolean)
        GeneralHabilitado(Valor)
    End Sub

    ''' <summary>
    ''' Opens the category lookup (option 11) with empty search text. `ProcesarSeleccion` repeats
    ''' the `GuardarVisible` check.
    ''' </summary>
    Private Sub AlPulsarSeleccion(sender As Object, e As EventArgs)
        If Not GuardarVisible Then Exit Sub
        ProcesarSeleccion(StringTable.GetString(-943648276), String.Empty)
    End Sub

    Private Sub MostrarMensaje(Texto As String, Numero As Integer)
        ' The tracker button's text comes from the language reference for `Numero`, so the same
        ' number always yields the same message text.
        GetTracker().AddButton(Numero, Texto, AppGlobals.Languages.MensajePantallaReferencia(Nombre, StringTable.GetString(-943658376), Numero, String.Empty), 0, String.Empty)
    End Sub

    ''' <summary>
    ''' Only one panel name is handled. An existing child with that name is reused, otherwise a new
    ''' browser is created filling the summary panel. `LoadObjects` runs on every call, so the
    ''' content reloads even when the panel already existed.
    ''' </summary>
    Private Sub AgregarPanelContenido(mNombre As String, mIndice As Long, mOpcion As Long)
        Dim Panel As ObjectBrowserControl
        Select Case mNombre
            Case StringTable.GetString(-943658789)
                If GetSummaryPanel().Controls.ContainsKey(mNombre) Then
                    Panel = GetSummaryPanel().Controls(mNombre)
                Else
                    Panel = New ObjectBrowserControl
                    With Panel
                        .Visible = True
                        .Name = mNombre
                        .Dock = DockStyle.Fill
                    End With
                    GetSummaryPanel().Controls.Add(Panel)
                End If
                Panel.LoadObjects(Empresa, Indice, 0, DrataLor.Estructuras.dcTipoObjeto.TecnicoAlmacen, _datosEmpresa.TecnicoAlmacen)
                Panel.FocusGrid()
                ' Only the local reference is cleared; the control stays in the summary panel's
                ' `Controls`.
                Panel = Nothing
        End Select
    End Sub

    Private Sub MarcarModificado(sender As Object, Valor As Boolean)
        ' `sender` and `Valor` are not used. The form is flagged as modified, and a keystroke is
        ' then queued to the active control.
        ObtenerFichas().BotonModificando(1) = True
        SendKeys.Send(StringTable.GetString(-943681823))
    End Sub

    Protected Overrides Sub BotonClick(mNombre As String, IndiceContenido As Long)
        ' A click arriving after disposal does nothing, not even the base handling.
        If IsDisposed Then Exit Sub
        Select Case mNombre
            Case StringTable.GetString(-943666198)
                ' The note's caption is the object type name, a separator, then the text of
                ' `TextBox3`; the message button builds the same caption.
                NotaMensajeActividad(Nothing, DrataLor.Estructuras.acTipoActividad.Nota, TipoProducto, Indice, AppGlobals.Variables.MostrarTipoObjeto(TipoProducto) & StringTable.GetString(-943718069) & GetTextBox3().Text)
            Case StringTable.GetString(-943666178)
                NotaMensajeActividad(Nothing, DrataLor.Estructuras.acTipoActividad.Mensaje, TipoProducto, Indice, AppGlobals.Variables.MostrarTipoObjeto(TipoProducto) & StringTable.GetString(-943718069) & GetTextBox3().Text)
            Case StringTable.GetString(-943666681)
                AbrirActividadGeneral(TipoProducto, Indice, 0)
            Case StringTable.GetString(-943668181)
                AbrirDocumentacion(Nothing, TipoProducto, DrataLor.Estructuras.dcTipoObjeto.Archivo)
        End Select
        ' The base form receives every click, including the four handled above.
        MyBase.BotonClick(mNombre, IndiceContenido)
    End Sub
End Class
