' Prepares WinForms screens from shared message and settings data. ApplyFormLayout builds the
' field collection for a container, restores a form's icon, position and size from saved settings,
' and sets its title. It then hands off to the recursive ApplyControlTexts, which labels and
' styles child controls by the first three letters of their names. SaveFormPlacement writes
' position, size and state under the same control-name keys ApplyFormLayout reads. The other
' routines add toolstrip items, list view columns and grid columns, looking up captions from the
' same messages when none is passed; ApplyGridStyle clears a grid's columns, so it has to run
' before AddGridColumn.
Imports System.Windows.Forms
Imports System.Drawing
Imports DrataLor.Estructuras

Module UiHelpers

    ''' <summary>
    ''' Traduce informacion principal a los controles
    ''' </summary>
    ''' <param name="target">Recibe la referencia del control para modificar sus propiedades</param>
    ''' <param name="kind">Recibe informacion generica</param>
    ''' <param name="containerName">Recibe un nombre</param>
    ''' <param name="fixedDescription">booleano fijo para descripcion 1; verdadero; 0: falso</param>
    ''' <param name="applyText">Indica si se aplica el texto a los controles</param>
    ''' <param name="fields">Coleccion donde se agregan los campos del contenedor</param>
    Public Sub ApplyFormLayout(ByRef target As Control, ByVal kind As Byte, ByVal containerName As String, ByVal fixedDescription As Boolean, ByVal applyText As Boolean, ByRef fields As Collection, ByVal showVersion As Boolean, ByVal helpMessages As objContenidos.clsMensajeAyuda)
        'verificacion es formulario?; INICIO------
        If fields IsNot Nothing Then
            ' Each message registered for this container that names a field becomes a celCampo
            ' entry. Its key "dt"+Tabla+Campo is what ApplyControlTexts later expects to find in a
            ' dtb text box's Tag. Collection.Add raises an error on a repeated key, so two
            ' messages with the same table and field for one container stop this loop.
            For Each lmsg As DrataLor.Estructuras.celMensaje In AppUtilities.Messages
                If lmsg.NombreContenedor = containerName Then
                    Dim campo2 As DrataLor.Estructuras.celMensaje = lmsg
                    If campo2.Campo <> String.Empty Then
                        Dim cel As New DrataLor.Estructuras.celCampo
                        '   criar celdas
                        Dim cmp As DrataLor.Estructuras.celCampo = cel
                        'asignar el campo
                        cmp.Valor = Nothing
                        ' Valor starts empty; only the message (type, length, tooltip) is carried,
                        ' so ApplyControlTexts can set MaxLength and help text from it.
                        cmp.Mensaje = campo2

                        'agregar a la coleccion
                        fields.Add(cel, "dt" + campo2.Tabla + campo2.Campo)
                    End If
                End If
            Next
        End If
        '                           FIN-------------------------------------------

        If kind = 1 Then
            ' kind 1 means the target is a form; the DirectCast fails for any other control passed
            ' with this kind.
            Dim frm As Form = DirectCast(target, Form)

            ' The running assembly's name picks which of the two resource icons the form shows.
            Dim nmb As String = My.Application.Info.AssemblyName
            If nmb = "DrataLor" Then
                frm.Icon = Resources2.GetIconSecondary()
            Else
                frm.Icon = Resources2.GetIconPrimary()
            End If

            'verificar la posicion ------------------------------------------------------------------------------------INICIO
            Dim LeftX As Integer
            Dim TopY As Integer
            Dim Ht As Integer
            Dim Wt As Integer

            ' Each comparison is evaluated first and then compared with False, so this reads as
            ' "neither CenterParent nor CenterScreen". Centered forms keep the position and size
            ' the framework gives them.
            If frm.StartPosition = FormStartPosition.CenterParent = False And frm.StartPosition = FormStartPosition.CenterScreen = False Then
                ' A Tag of "dove" skips the saved position, but the size block below still runs.
                If CStr(target.Tag) <> "dove" Then
                    ' Forms whose name contains "pnlienzo" take the second branch, which applies
                    ' the saved coordinates with only simple bounds checks instead of clamping
                    ' against the monitor under the mouse.
                    If target.Name.Contains("pnlienzo") = False Then
                        'escritorio completo
                        Dim Cursor_X As Integer = Control.MousePosition.X
                        Dim Cursor_Y As Integer = Control.MousePosition.Y

                        ' Saved coordinates default to 20 when no setting exists;
                        ' SaveFormPlacement stores them as Single, and CInt turns them back into
                        ' integers.
                        LeftX = CInt(AppUtilities.GetSettingValue(target.Name + ".LeftX", 20))
                        TopY = CInt(AppUtilities.GetSettingValue(target.Name + ".TopY", 20))

                        ' Only the screen whose working area contains the mouse pointer is used
                        ' for clamping; if the pointer lies on none, the saved position is applied
                        ' unchanged. Example: working area left 0 and width 1920, form width 800,
                        ' saved LeftX 1500: 1500 + 800 > 1920, so LeftX becomes 1920 - 800 = 1120.
                        For Each scr As Screen In Screen.AllScreens
                            If Cursor_X >= scr.WorkingArea.Left And Cursor_X <= scr.WorkingArea.Left + scr.WorkingArea.Width And Cursor_Y >= scr.WorkingArea.Top And Cursor_Y <= scr.WorkingArea.Top + scr.WorkingArea.Height Then
                                If LeftX < scr.WorkingArea.Left Then LeftX = scr.WorkingArea.Left
                                If TopY < scr.WorkingArea.Top Then TopY = scr.WorkingArea.Top
                                If LeftX + frm.Width > scr.WorkingArea.Left + scr.WorkingArea.Width Then LeftX = scr.WorkingArea.Left + scr.WorkingArea.Width - frm.Width
                                ' Right and bottom are checked after left and top, so a form
                                ' taller than the working area ends with its top above the area.
                                If TopY + frm.Height > scr.WorkingArea.Top + scr.WorkingArea.Height Then TopY = scr.WorkingArea.Top + scr.WorkingArea.Height - frm.Height
                            End If
                        Next

                    Else
                        'forzar la posicion -------------------------------INICIO
                        'viene forzado de la barra del sistema


                        LeftX = CInt(AppUtilities.GetSettingValue(target.Name + ".LeftX", 20))
                        TopY = CInt(AppUtilities.GetSettingValue(target.Name + ".TopY", 20))

                        ' Negative saved values are raised to 0 against the primary screen, not
                        ' the screen under the mouse.
                        If LeftX < 0 Then LeftX = 0
                        If TopY < 0 Then TopY = 0
                        ' A LeftX past the primary working area width is shifted back by one
                        ' width, e.g. 2100 with a width of 1920 becomes 180; TopY is not checked
                        ' against the height.
                        If LeftX > My.Computer.Screen.WorkingArea.Width Then LeftX = LeftX - My.Computer.Screen.WorkingArea.Width
                        'forzar la posicion -------------------------------FIN

                    End If
                    ' Location is set only when the Tag is not "dove"; it is then either the
                    ' clamped or the forced value.
                    frm.Location = New Point(LeftX, TopY)

                End If

                ' Only resizable or borderless forms get the saved size, and this check runs for
                ' every non-centered form whatever its Tag or name.
                If frm.FormBorderStyle = FormBorderStyle.Sizable Or frm.FormBorderStyle = FormBorderStyle.SizableToolWindow Or frm.FormBorderStyle = FormBorderStyle.None Then
                    Wt = CInt(AppUtilities.GetSettingValue(target.Name + ".Width", 800))
                    Ht = CInt(AppUtilities.GetSettingValue(target.Name + ".Height", 600))
                    ' Saved sizes below 800 by 600 are raised to that minimum, e.g. a stored 640
                    ' by 480 becomes 800 by 600.
                    If Wt < 800 Then Wt = 800
                    If Ht < 600 Then Ht = 600
                    frm.Size = New Size(Wt, Ht)
                    ' The form is sized first and then maximized, so every resizable, non-centered
                    ' form opened through here starts maximized.
                    frm.WindowState = FormWindowState.Maximized
                End If
            End If
            frm = Nothing
        End If
        '                                                                                   ---------------------FIN
        If TypeOf target Is Form Then
            'textos y menu
            If target.Name.Contains("pnlienzo") = False Then
                ' The title comes from message index 0 of the "ELDETOR" entry for this container;
                ' with showVersion, RevisionFuenteDatos is appended after " v.".
                If showVersion = True Then
                    target.Text = AppUtilities.GetMessage(containerName, "ELDETOR", 0, String.Empty) + " v." + RevisionFuenteDatos
                Else
                    target.Text = AppUtilities.GetMessage(containerName, "ELDETOR", 0, String.Empty)
                End If
            End If
        End If
        ' Child controls are handled for every kind, not only forms. fields may be Nothing here
        ' only if no dtb control carries a "dt" tag.
        ApplyControlTexts(target, containerName, fields, applyText, helpMessages)
    End Sub

    ''' <summary>
    ''' Walks the controls of parent depth first. The first three letters of each name with at least
    ''' three characters choose its caption lookup and colors, and the same fields and help object
    ''' are passed down to every level.
    ''' </summary>
    Private Sub ApplyControlTexts(ByVal parent As Control, ByVal containerName As String, ByVal fields As Collection, ByVal applyText As Boolean, ByVal helpMessages As objContenidos.clsMensajeAyuda)
        Dim ctrl01 As Control
        For Each ctrl01 In parent.Controls
            ' Names shorter than three letters are skipped for captions and colors, since
            ' Substring(0, 3) would throw, but their children are still visited below.
            If ctrl01.Name.Length > 2 Then
                Dim pfjo As String = ctrl01.Name.Substring(0, 3)
                Select Case pfjo
                    Case "pap", "dat", "dec", "dbt", "doe", "dov", "sbp", "ptb"
                        Dim msj As String = String.Empty
                        ' The lookup runs even when applyText is False; its label and help text
                        ' are then discarded.
                        Dim etq As String = AppUtilities.GetControlMessage(containerName, ctrl01, msj)
                        If applyText = True Then
                            ctrl01.Text = etq
                            If msj.Length > 0 AndAlso helpMessages IsNot Nothing Then
                                helpMessages.AgregarMensaje(ctrl01, msj, String.Empty)
                            End If
                        End If
                End Select

                ' Styling is chosen separately from captions: dtb text boxes get a white
                ' background and field limits, and ddb combos get the window background color.
                Select Case ctrl01.Name.Substring(0, 3)
                    '   is text box
                    Case "dtb"
                        'area de texto
                        ctrl01.BackColor = Color.White
                        'verificar id
                        If ctrl01.Tag IsNot Nothing AndAlso CStr(ctrl01.Tag).Length > 2 Then
                            Dim cls As String = CStr(ctrl01.Tag)

                            If cls.Substring(0, 2) = "dt" Then
                                'id de catalogo
                                Dim cmp As DrataLor.Estructuras.celCampo = DirectCast(fields(cls), DrataLor.Estructuras.celCampo)
                                'tipo 
                                'transformar a textbox
                                Dim dgt As TextBox = DirectCast(ctrl01, TextBox)

                                'aplicar longitud maxima
                                Select Case cmp.Mensaje.TipoCampo
                                    ' Text-like types use the field length as MaxLength, or 32000
                                    ' when the length is 0 or less.
                                    Case DrataLor.Estructuras.tvTipoCampo.Texto, _
                                         DrataLor.Estructuras.tvTipoCampo.Fecha, _
                                         DrataLor.Estructuras.tvTipoCampo.Telefono, _
                                         DrataLor.Estructuras.tvTipoCampo.RFC, _
                                         DrataLor.Estructuras.tvTipoCampo.CuadroTexto, _
                                         DrataLor.Estructuras.tvTipoCampo.CorreoElectronico, _
                                         DrataLor.Estructuras.tvTipoCampo.Hora, _
                                         DrataLor.Estructuras.tvTipoCampo.CURP
                                        dgt.MaxLength = CInt(IIf(cmp.Mensaje.Longitud > 0, cmp.Mensaje.Longitud, 32000))
                                    Case DrataLor.Estructuras.tvTipoCampo.NumeroDoble
                                        ' Numeric limits are the digit count of the type's
                                        ' maximum, plus Longitud and one separator when Longitud
                                        ' is positive, plus a third of the digit count for group
                                        ' separators.
                                        dgt.MaxLength = CStr(Double.MaxValue).Length + CInt(IIf(cmp.Mensaje.Longitud > 0, 1 + cmp.Mensaje.Longitud, 0)) + CInt(CStr(Double.MaxValue).Length / 3)
                                    Case DrataLor.Estructuras.tvTipoCampo.NumeroEnteroLargo
                                        ' Example: Int32.MaxValue prints as 10 characters and 10 /
                                        ' 3 rounds to 3, so Longitud 2 gives 10 + 3 + 3 = 16, and
                                        ' Longitud 0 gives 13.
                                        dgt.MaxLength = CStr(Int32.MaxValue).Length + CInt(IIf(cmp.Mensaje.Longitud > 0, 1 + cmp.Mensaje.Longitud, 0)) + CInt(CStr(Int32.MaxValue).Length / 3)
                                    Case DrataLor.Estructuras.tvTipoCampo.NumeroEnteroMedio
                                        ' Int16: 5 digits, and 5 / 3 rounds to 2, so Longitud 0
                                        ' gives 7.
                                        dgt.MaxLength = CStr(Int16.MaxValue).Length + CInt(IIf(cmp.Mensaje.Longitud > 0, 1 + cmp.Mensaje.Longitud, 0)) + CInt(CStr(Int16.MaxValue).Length / 3)
                                    Case DrataLor.Estructuras.tvTipoCampo.NumeroEnteroPequeño

                                        ' Byte: 3 digits plus 3 / 3 = 1, so Longitud 0 gives 4.
                                        dgt.MaxLength = CStr(Byte.MaxValue).Length + CInt(IIf(cmp.Mensaje.Longitud > 0, 1 + cmp.Mensaje.Longitud, 0)) + CInt(CStr(Byte.MaxValue).Length / 3)
                                    Case DrataLor.Estructuras.tvTipoCampo.Moneda
                                        ' Decimal.MaxValue prints as 29 digits and 29 / 3 rounds
                                        ' to 10, so Longitud 0 gives 39.
                                        dgt.MaxLength = CStr(Decimal.MaxValue).Length + CInt(IIf(cmp.Mensaje.Longitud > 0, 1 + cmp.Mensaje.Longitud, 0)) + CInt(CStr(Decimal.MaxValue).Length / 3)
                                End Select

                                dgt = Nothing

                                'agregar mensaje
                                If cmp.Mensaje.tltMensaje.Length > 0 Then
                                    ' The field's tooltip goes to the help object only when one
                                    ' was passed.
                                    If helpMessages IsNot Nothing Then
                                        helpMessages.AgregarMensaje(ctrl01, cmp.Mensaje.tltMensaje, String.Empty)
                                    End If
                                End If
                            End If
                        End If

                    Case "ddb"
                        'combo box
                        ctrl01.BackColor = AppUtilities.Colors.FondoVentana(False)
                End Select

                ' Contains matches "pnl" anywhere in the name, not only as the prefix, so this can
                ' replace a color set by the switch above.
                If ctrl01.Name.Contains("pnl") Then
                    ctrl01.BackColor = AppUtilities.Colors.FondoVentana(False)
                End If
                '   transparente
                If ctrl01.Name.Contains("sbe") AndAlso ctrl01.BackgroundImage Is Nothing Then
                    ' Controls whose name contains "sbe" take the frame color only when they have
                    ' no background image.
                    ctrl01.BackColor = AppUtilities.Colors.FondoMarco
                End If
            End If

            'recursividaad

            If ctrl01.HasChildren AndAlso (TypeOf ctrl01 Is UserControl) = False Then
                ' UserControls are not descended into, so their inner controls keep their own
                ' captions and colors; every other container is walked with the same arguments.
                ApplyControlTexts(ctrl01, containerName, fields, applyText, helpMessages)
            End If

        Next
    End Sub

    Friend Sub ResetControl(ByVal target As Control)


    End Sub

    ''' <summary>
    ''' Graba datos para el siguiente uso
    ''' </summary>
    ''' <param name="target">Objeto control de referencia</param>
    Public Sub SaveFormPlacement(ByRef target As Control, ByVal kind As Byte)
        ' Only kind 1 targets are saved, matching the forms ApplyFormLayout restores. Keys are the
        ' control name plus .State, .TopY, .LeftX, .Height or .Width.
        If kind = 1 Then
            Dim form As Form = DirectCast(target, Form)

            'grabar los datos -------------------------------------------------------------------inicio
            If form.Visible Then
                ' Dialogs and centered forms are skipped, mirroring the centered check on load, so
                ' nothing is stored for forms whose position is never restored.
                If form.FormBorderStyle <> FormBorderStyle.FixedDialog And form.StartPosition <> FormStartPosition.CenterScreen And form.StartPosition <> FormStartPosition.CenterParent Then
                    ' A minimized state is not stored, so the last normal or maximized state stays
                    ' in the settings.
                    If form.WindowState <> FormWindowState.Minimized Then
                        'estado
                        AppUtilities.SetSettingValue(target.Name + ".State", CInt(form.WindowState))
                    End If

                    ' Bounds are stored only in Normal state, so a maximized form does not
                    ' overwrite the last normal size and position. Values go in as Single and
                    ' ApplyFormLayout reads them back with CInt.
                    If form.WindowState = FormWindowState.Normal Then
                        AppUtilities.SetSettingValue(target.Name + ".TopY", CSng(form.Top))
                        AppUtilities.SetSettingValue(target.Name + ".LeftX", CSng(form.Left))
                        AppUtilities.SetSettingValue(target.Name + ".Height", CSng(form.Height))
                        AppUtilities.SetSettingValue(target.Name + ".Width", CSng(form.Width))
                    End If
                End If
            End If
            'grabar los datos -------------------------------------------------------------------FIN
            form = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Creates one toolbar item and attaches it to a Fichas control or a ToolStrip. For ToolStrips,
    ''' itemKind 1, 2 and 4 add a top-level button, drop-down button or split button. Kinds 3 and 5
    ''' add a menu item under the existing drop-down (3) or split button (5) named parentKey, so
    ''' that parent must be added first. Any other itemKind adds nothing.
    ''' </summary>
    Public Sub AddToolStripItem(ByRef container As String, ByRef target As Control, ByVal itemName As String, ByVal messageIndex As Integer, ByVal imageKey As String, ByVal caption As String, ByVal tagValue As Object, ByVal clickHandler As EventHandler, ByVal parentKey As Object, ByVal itemKind As Byte, ByVal helpMessages As objContenidos.clsMensajeAyuda)
        '       ajustar el mensaje
        Dim msj2 As String = String.Empty
        ' An explicit caption skips the lookup and leaves msj2 empty, so no help text is
        ' registered for it. With no container, the shared "btn" messages are used.
        If caption = String.Empty Then
            If container = String.Empty Then
                caption = AppUtilities.GetMessage("btn", "btn", messageIndex, msj2)
            Else
                caption = AppUtilities.GetMessage(container, target.Name, messageIndex, msj2)
            End If
        End If

        'buscar el nombre del objeto y agregar segun la posicion
        Select Case True
            Case TypeOf target Is objFichas.Fichas
                Dim fch As objFichas.Fichas = DirectCast(target, objFichas.Fichas)
                ' tagValue must convert to an Integer here, and the Fichas control receives the
                ' looked-up help text directly.
                fch.AgregarBoton(caption, itemName, imageKey, CInt(tagValue), parentKey, msj2)
            Case TypeOf target Is ToolStrip
                Dim mnu As Object = Nothing
                Select Case itemKind
                    '   Boton principal
                    Case 1
                        ' Each item is built through mnu, so the help text can be attached after
                        ' the Select whatever type was created.
                        mnu = New System.Windows.Forms.ToolStripButton
                        Dim btn As System.Windows.Forms.ToolStripButton = DirectCast(mnu, System.Windows.Forms.ToolStripButton)

                        btn.Name = itemName
                        btn.Text = caption
                        'obtener la imagen por indice
                        btn.Image = AppUtilities.Icons.IconosGeneral.Images(imageKey)
                        btn.AutoSize = True

                        If clickHandler IsNot Nothing Then
                            AddHandler btn.Click, clickHandler
                        End If
                        btn = Nothing
                        DirectCast(target, ToolStrip).Items.Add(DirectCast(mnu, ToolStripButton))
                    Case 2
                        mnu = New System.Windows.Forms.ToolStripDropDownButton
                        Dim btn As System.Windows.Forms.ToolStripDropDownButton = DirectCast(mnu, System.Windows.Forms.ToolStripDropDownButton)

                        btn.Name = itemName
                        btn.Text = caption
                        'obtener la imagen por indice
                        btn.Image = AppUtilities.Icons.IconosGeneral.Images(imageKey)
                        btn.AutoSize = True

                        If clickHandler IsNot Nothing Then
                            AddHandler btn.Click, clickHandler
                        End If
                        btn = Nothing
                        DirectCast(target, ToolStrip).Items.Add(DirectCast(mnu, ToolStripDropDownButton))
                    Case 3
                        mnu = New System.Windows.Forms.ToolStripMenuItem
                        Dim btn As System.Windows.Forms.ToolStripMenuItem = DirectCast(mnu, System.Windows.Forms.ToolStripMenuItem)

                        btn.Name = itemName
                        btn.Text = caption
                        'obtener la imagen por indice
                        btn.Image = AppUtilities.Icons.IconosGeneral.Images(imageKey)
                        btn.AutoSize = True
                        ' Only kind 3 menu items carry the tag, converted to Integer.
                        btn.Tag = CInt(tagValue)

                        If clickHandler IsNot Nothing Then
                            AddHandler btn.Click, clickHandler
                        End If
                        btn = Nothing

                        ' The parent is found by the name in parentKey; the cast fails if no item
                        ' has that name or it is not a drop-down button.
                        CType(DirectCast(target, ToolStrip).Items(CStr(parentKey)), ToolStripDropDownButton).DropDownItems.Add(DirectCast(mnu, ToolStripMenuItem))
                    Case 4
                        mnu = New System.Windows.Forms.ToolStripSplitButton
                        Dim btn As System.Windows.Forms.ToolStripSplitButton = DirectCast(mnu, System.Windows.Forms.ToolStripSplitButton)

                        btn.Name = itemName
                        btn.Text = caption
                        'obtener la imagen por indice
                        btn.Image = AppUtilities.Icons.IconosGeneral.Images(imageKey)
                        btn.AutoSize = True

                        If clickHandler IsNot Nothing Then
                            AddHandler btn.Click, clickHandler
                        End If
                        btn = Nothing
                        DirectCast(target, ToolStrip).Items.Add(DirectCast(mnu, ToolStripSplitButton))
                    Case 5
                        mnu = New System.Windows.Forms.ToolStripMenuItem
                        Dim btn As System.Windows.Forms.ToolStripMenuItem = DirectCast(mnu, System.Windows.Forms.ToolStripMenuItem)

                        btn.Name = itemName
                        btn.Text = caption
                        'obtener la imagen por indice
                        btn.Image = AppUtilities.Icons.IconosGeneral.Images(imageKey)
                        btn.AutoSize = True

                        If clickHandler IsNot Nothing Then
                            AddHandler btn.Click, clickHandler
                        End If
                        btn = Nothing
                        ' As for kind 3, but the parent named by parentKey must be a split button.
                        CType(DirectCast(target, ToolStrip).Items(CStr(parentKey)), ToolStripSplitButton).DropDownItems.Add(DirectCast(mnu, ToolStripMenuItem))
                End Select
                ' Help text returned by the lookup is attached to the created item when a help
                ' object exists.
                If msj2.Length > 0 And helpMessages IsNot Nothing Then
                    helpMessages.AgregarMensaje(mnu, msj2, String.Empty)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Adds one header to the list view. An empty caption is looked up under the container and the
    ''' list's own name at messageIndex.
    ''' </summary>
    Public Sub AddListViewColumn(ByRef container As String, ByRef list As ListView, ByVal columnName As String, ByVal messageIndex As Integer, ByVal width As Integer, ByVal alignment As HorizontalAlignment, ByVal caption As String)

        If caption = String.Empty Then
            Dim rcibido2 As String = container
            caption = AppUtilities.GetMessage(
            rcibido2, _
            list.Name, messageIndex, _
            String.Empty)

        End If

        Dim cm As New ColumnHeader
        With cm
            .Name = columnName
            .TextAlign = alignment
            .Text = caption
            .Width = width

        End With
        ' Columns are appended, so calling order sets the column order.
        list.Columns.Add(cm)
        cm = Nothing
    End Sub

    ''' <summary>
    ''' Prepara una columna
    ''' </summary>
    Public Sub AddGridColumn(ByRef container As String, ByRef grid As DataGridView, ByVal columnName As String, ByVal messageIndex As Integer, ByVal width As Integer, ByVal alignment As DataGridViewContentAlignment, ByVal fieldType As tvTipoCampo, ByVal decimals As Integer, ByVal caption As String)
        ' An empty caption is looked up by container, grid name and messageIndex, as for list
        ' views.
        If caption = String.Empty Then
            Dim rcibido2 As String
            rcibido2 = container
            caption = AppUtilities.GetMessage(rcibido2, grid.Name, messageIndex, String.Empty)
        End If

        Dim cl As New DataGridViewColumn
        ' Header font and a 35-pixel header height are set on the whole grid on each call,
        ' replacing the 33 that ApplyGridStyle sets. Calling ApplyGridStyle afterwards would
        ' replace this header style and clear the columns.
        grid.ColumnHeadersDefaultCellStyle.Font = AppUtilities.LabelFont
        grid.ColumnHeadersHeight = 35
        With cl
            .Name = columnName

            ' A width of 0 becomes 32 pixels.
            If width = 0 Then
                width = 32
            End If

            .Width = width '------------------------columnas especiales
            .HeaderText = caption
            ' Every column is read-only and typed as String whatever the field type.
            .ReadOnly = True
            .ValueType = GetType(String)
            'tipo de celda
            Dim ctp As DataGridViewCell
            ' Buttons, checkboxes and images get their own cell types; all other field types use a
            ' text cell.
            Select Case fieldType
                Case DrataLor.Estructuras.tvTipoCampo.BotonSistema
                    'botn de un solo click
                    ctp = New DataGridViewDisableButtonCell
                Case DrataLor.Estructuras.tvTipoCampo.Checador
                    ctp = New DataGridViewDisableCheckBoxCell
                Case DrataLor.Estructuras.tvTipoCampo.Imagen
                    ctp = New DataGridViewImageCell
                Case Else
                    ctp = New DataGridViewTextBoxCell
            End Select

            '   estilos de la columna
            With ctp.Style
                .Alignment = alignment
                .Font = AppUtilities.ButtonFont
                Select Case fieldType
                    ' Button, checkbox and image cells get no format string.
                    Case tvTipoCampo.BotonSistema, tvTipoCampo.Checador, tvTipoCampo.Imagen
                        '   no se aplica el formato
                    Case Else
                        Select Case fieldType
                            Case tvTipoCampo.NumeroDoble, tvTipoCampo.Moneda
                                ' Floating and money columns use N with the requested decimals,
                                ' e.g. decimals 2 gives "N2"; the integer types use "N0".
                                .Format = "N" + CStr(decimals)
                            Case tvTipoCampo.NumeroEnteroLargo, tvTipoCampo.NumeroEnteroMedio, tvTipoCampo.NumeroEnteroPequeño
                                .Format = "N0"
                            Case tvTipoCampo.Fecha
                                .Format = "d"
                            Case tvTipoCampo.Hora
                                .Format = "t"
                            Case tvTipoCampo.FechaHora
                                ' Date-time columns format with culture 2058 instead of the
                                ' current culture.
                                .FormatProvider = System.Globalization.CultureInfo.GetCultureInfo(2058)
                                .Format = "g"
                            Case tvTipoCampo.FechaHoraLargo
                                ' Several types use custom format strings that are passed on
                                ' unchanged.
                                .Format = "FxHora"
                            Case tvTipoCampo.FechaLargo
                                .Format = "D"
                            Case tvTipoCampo.FechaDia
                                .Format = "DD"
                            Case tvTipoCampo.Porcentaje
                                .Format = "FxPctj"

                        End Select
                End Select
                .WrapMode = DataGridViewTriState.False

            End With


            ' The styled cell becomes the template, so every row's cell in this column copies its
            ' type and style.
            .CellTemplate = ctp
            '       fin-----------------------
        End With
        grid.Columns.Add(cl)
        cl = Nothing
    End Sub

    ''' <summary>
    ''' Prepara un datagridview de datos
    ''' </summary>
    Public Sub ApplyGridStyle(ByVal grid As DataGridView)
        ' Resets a grid to a fixed read-only look with single full-row selection. ColumnCount = 0
        ' removes existing columns, so this must run before AddGridColumn.
        With grid
            '       configuracion
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeRows = False
            .BackgroundColor = System.Drawing.Color.White
            .CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleVertical
            .ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
            .ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            ' Visual styles are turned off so the header colors set below take effect.
            .EnableHeadersVisualStyles = False
            .MultiSelect = False

            .RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
            .RowHeadersVisible = False   ' constante
            .SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            .ShowCellToolTips = False
            .ShowEditingIcon = False
            .ColumnCount = 0
            '   estilos--------------------------
            Dim datagridviewcellstyle01 As New System.Windows.Forms.DataGridViewCellStyle
            datagridviewcellstyle01.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            datagridviewcellstyle01.BackColor = System.Drawing.SystemColors.Control
            datagridviewcellstyle01.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            datagridviewcellstyle01.ForeColor = System.Drawing.SystemColors.WindowText
            datagridviewcellstyle01.SelectionBackColor = System.Drawing.SystemColors.Highlight
            datagridviewcellstyle01.SelectionForeColor = System.Drawing.SystemColors.HighlightText
            datagridviewcellstyle01.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
            ' This header style replaces any earlier header font, including the one AddGridColumn
            ' sets.
            .ColumnHeadersDefaultCellStyle = datagridviewcellstyle01
            .ColumnHeadersHeight = 33
            Dim DefaultCellStyle As New System.Windows.Forms.DataGridViewCellStyle
            DefaultCellStyle.Font = New System.Drawing.Font("Times New Roman", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            .RowsDefaultCellStyle = DefaultCellStyle
            ' Rows are a fixed 18 pixels high, and users cannot resize them.
            .RowTemplate.Height = 18
        End With
    End Sub

End Module
