' Manages work groups and their formats for one table, using two lists: groups on the left and the
' selected group's formats on the right. LoadContext records the table ID, builds both toolstrips
' and fills the group list. Selecting a group reloads the format list from the database. Toolstrip
' buttons, double-click and keys open the group dialog, delete groups, and add or remove formats.
' Each change is written to the database at once and mirrored in the lists without a reload.
Option Explicit On
Option Strict On

Imports DrataLor
Imports DrataLor.Estructuras


Public NotInheritable Class WorkGroupsControl
    ''' <summary>
    ''' Set once the first LoadContext finishes; until then SplitterMoved leaves the focus alone.
    ''' </summary>
    Dim mbolVentanasCargadas As Boolean = False
    ''' <summary>
    ''' Table ID from the last LoadContext call; every group query and the format picker are scoped
    ''' by it.
    ''' </summary>
    Dim mlngTablaActual As Long

    ''' <summary>
    ''' The table ID is stored on every call, but the UI is rebuilt only when Cargar is True or on
    ''' the first call. Later calls with False keep the old group list even if the table changed.
    ''' </summary>
    Public Sub LoadContext(ByVal Cargar As Boolean, ByVal lngTabla As Long)
        mlngTablaActual = lngTabla
        If Cargar = True Or mbolVentanasCargadas = False Then
            With FormManager.Languages
                .CargarOpcionesVentana(Me, 2, GetWindowName, False, True, Nothing, True, Nothing)

                Me.__cpanGrupos()

                Me.__cargarGrupos()

                mbolVentanasCargadas = True


            End With
        End If

    End Sub


    Public Function GetWindowName() As String
        Return StringResolver.Decode(-2072616653)
    End Function

    ''' <summary>
    ''' Each strip is filled only while it has no items, so repeated loads never duplicate buttons.
    ''' The title colours are reapplied every time.
    ''' </summary>
    Private Sub __cpanGrupos()

        With Me
            If .LeftToolStrip.Items.Count = 0 Then
                FormManager.AddSeparator(.LeftToolStrip, StringResolver.Decode(-2072617850))
                FormManager.AddToolStripButton(String.Empty, .LeftToolStrip, StringResolver.Decode(-2072617754), 1, StringResolver.Decode(-2072617754), String.Empty, 0, AddressOf __clickCPGrupos, 1)
                FormManager.AddToolStripButton(String.Empty, .LeftToolStrip, StringResolver.Decode(-2072617155), 2, StringResolver.Decode(-2072598999), String.Empty, 0, AddressOf __clickCPGrupos, 1)
                FormManager.AddToolStripButton(String.Empty, .LeftToolStrip, StringResolver.Decode(-2072617195), 3, StringResolver.Decode(-2072617195), String.Empty, 0, AddressOf __clickCPGrupos, 1)
                FormManager.AddSeparator(.LeftToolStrip, StringResolver.Decode(-2072589359))
                FormManager.AddToolStripButton(GetWindowName, .LeftToolStrip, StringResolver.Decode(-2072601280), 1, StringResolver.Decode(-2072601280), String.Empty, 0, AddressOf __clickCPGrupos, 1)
            End If

            If .RightToolStrip.Items.Count = 0 Then
                FormManager.AddSeparator(.RightToolStrip, StringResolver.Decode(-2072617850))
                FormManager.AddToolStripButton(GetWindowName, .RightToolStrip, StringResolver.Decode(-2072617754), 1, StringResolver.Decode(-2072617754), String.Empty, 0, AddressOf __clickStrip, 1)
                FormManager.AddToolStripButton(GetWindowName, .RightToolStrip, StringResolver.Decode(-2072617195), 2, StringResolver.Decode(-2072617195), String.Empty, 0, AddressOf __clickStrip, 1)
            End If

            .LeftTitle.BackColor = FormManager.Colors.FondoMarco
            .LeftTitle.ForeColor = FormManager.Colors.TextoMarco
            .RightTitle.BackColor = FormManager.Colors.FondoMarco
            .RightTitle.ForeColor = FormManager.Colors.TextoMarco

        End With
    End Sub

    ''' <summary>
    ''' The names compared here are the same resolved keys passed as the button keys above. The
    ''' fourth left button opens the dialog with both flags True, so it edits the selected group and
    ''' calls PrepareNewGroup.
    ''' </summary>
    Private Sub __clickCPGrupos(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Select Case CType(sender, ToolStripItem).Name
            Case StringResolver.Decode(-2072617754)
                __abrirGrupo(True, False)
            Case StringResolver.Decode(-2072617155)
                __abrirGrupo(False, False)
            Case StringResolver.Decode(-2072617195)
                __eliminarGrupo()
            Case StringResolver.Decode(-2072601280)
                __abrirGrupo(True, True)
        End Select

    End Sub

    Private Sub __clickStrip(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Select Case CType(sender, ToolStripItem).Name
            Case StringResolver.Decode(-2072617754)
                __nuevoGrupoFormato()
            Case StringResolver.Decode(-2072617195)
                __eliminarFormato()

        End Select
    End Sub

    ''' <summary>
    ''' Each row becomes a celValores whose ID is the Indice that ItemID reads later. The name
    ''' column is passed through SessionManager.DecodeText before display.
    ''' </summary>
    Private Sub __cargarGrupos()
        Using dtt As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072601153) & mlngTablaActual & StringResolver.Decode(-2072618137), True)
            With LeftList
                .BeginUpdate()

                .Items.Clear()

                For Each dtw As DataRow In dtt.Rows
                    .Items.Add(New celValores(CLng(dtw(StringResolver.Decode(-2072614484))), SessionManager.DecodeText(CStr(dtw(StringResolver.Decode(-2072614497)))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Next

                ' Turning Sorted on sorts the loaded rows once. Turning it off stops the ListBox
                ' from re-sorting, so items added later are not reordered.
                .Sorted = True
                .Sorted = False
                .EndUpdate()

            End With

        End Using
    End Sub

    Private Sub LeftList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LeftList.DoubleClick
        Me.__abrirGrupo(False, False)
    End Sub

    Private Sub LeftList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LeftList.KeyDown

        Select Case e.KeyData
            Case Keys.Enter
                Me.__abrirGrupo(False, False)
                ' Suppressing the key press stops Enter from also reaching KeyPress once the
                ' dialog is opened.
                e.SuppressKeyPress = True
        End Select


    End Sub

    Private Sub LeftList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles LeftList.KeyPress
    End Sub

    Private Sub LeftList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LeftList.SelectedIndexChanged
        Me.__cargarFormatos()
    End Sub

    ''' <summary>
    ''' A group whose count query returns more than zero gets an information message and is not
    ''' deleted. Otherwise the user must confirm, with No as the default button. Only after the
    ''' delete runs is the item removed from the list.
    ''' </summary>
    Private Sub __eliminarGrupo()
        Dim lngGrupo As Long


        lngGrupo = FormManager.Functions.ItemID(LeftList)

        If lngGrupo = 0 Then
            Exit Sub
        End If

        Using dtt As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072601103) & lngGrupo, True)
            ' Reads the first row only; the query is expected to return a single count.
            If CLng(dtt.Rows(0).Item(StringResolver.Decode(-2072625316))) > 0 Then


                MsgBox(FormManager.Languages.MensajePantallaReferencia(GetWindowName, StringResolver.Decode(-2072613175), 4, String.Empty), MsgBoxStyle.Information, StringResolver.Decode(-2072613549))
                Exit Sub
            End If
        End Using

        FormManager.LastMessageResult = MsgBox(FormManager.Languages.MensajePantallaReferencia(GetWindowName, StringResolver.Decode(-2072613175), 1, String.Empty), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringResolver.Decode(-2072613549))

        If FormManager.LastMessageResult = MsgBoxResult.No Then
            Exit Sub
        End If

        FormManager.Connection.Ejecutar(StringResolver.Decode(-2072601145) & lngGrupo & StringResolver.Decode(-2072618526), False)
        LeftList.Items.Remove(LeftList.SelectedItem)


    End Sub

    Private Sub MainSplitter_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles MainSplitter.SplitterMoved

        ' Focus goes back to the group list only when it is visible and the window has been
        ' loaded.
        If Not LeftList.Visible Or Not mbolVentanasCargadas Then
            Exit Sub
        End If

        ActiveControl = LeftList

    End Sub

    Private Sub __cargarFormatos()
        Dim longGrupo As Long

        longGrupo = FormManager.Functions.ItemID(LeftList)

        ' With no group selected, the right panel is disabled and the method returns before
        ' clearing, so the old format rows stay visible but cannot be used.
        If longGrupo = 0 Then
            RightPanel.Enabled = False
            Exit Sub

        Else
            RightPanel.Enabled = True

        End If


        Using dtt As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072601582) & longGrupo, True)

            With RightList
                .BeginUpdate()

                .Items.Clear()

                For Each dtw As DataRow In dtt.Rows
                    .Items.Add(New celValores(CLng(dtw(StringResolver.Decode(-2072614484))), SessionManager.DecodeText(CStr(dtw(StringResolver.Decode(-2072623971)))), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                Next

                .EndUpdate()
            End With

        End Using

    End Sub

    ''' <summary>
    ''' Both a format and a group must be selected. The link row is deleted by group and format ID,
    ''' then the item is removed from the right list.
    ''' </summary>
    Private Sub __eliminarFormato()
        Dim longFormato As Long, longGrupo As Long

        longFormato = FormManager.Functions.ItemID(RightList)
        longGrupo = FormManager.Functions.ItemID(LeftList)

        If longFormato = 0 Then
            Exit Sub
        End If

        If longGrupo = 0 Then
            Exit Sub
        End If

        FormManager.Connection.Ejecutar(StringResolver.Decode(-2072601436) & longGrupo & StringResolver.Decode(-2072638213) & longFormato, False)

        RightList.Items.Remove(RightList.SelectedItem)

    End Sub

    ''' <summary>
    ''' Collects the Indice of every format already shown and passes the array to the selection
    ''' dialog along with the group and table. The array grows by one per item; it stays empty when
    ''' the list is empty.
    ''' </summary>
    Private Sub __nuevoGrupoFormato()
        Dim llngIDs() As Long, llngConta As Integer
        Dim llngGrupo As Long

        llngGrupo = FormManager.Functions.ItemID(LeftList)

        If llngGrupo = 0 Then
            Exit Sub
        End If

        llngIDs = New Long(-1) {}
        llngConta = 0

        For Each lioValor As celValores In RightList.Items
            ReDim Preserve llngIDs(llngConta)
            llngIDs(llngConta) = lioValor.Indice
            llngConta += 1
        Next

        FormManager.General.SeleccionGeneral(Nothing, tsgTipoSeleccion.TablaFormatosGrupos, mlngTablaActual, llngGrupo, 0, AddressOf __aceptarNuevoFormato, False, 0, String.Empty, Nothing, 0, False, String.Empty, String.Empty, FindForm, llngIDs, False)

    End Sub

    ''' <summary>
    ''' Callback from the selection dialog. Each chosen value whose Indice is not already in the
    ''' right list is added, showing its ColN(1), and inserted into the database with lngValor. For
    ''' example, if the list holds 5 and 8 and the choice is 8 and 12, only 12 is added and only one
    ''' insert runs.
    ''' </summary>
    Private Sub __aceptarNuevoFormato(ByVal lngValor As Long, ByVal liPos As Integer, ByVal lioColumnas As Collection, ByRef lbolCancelar As Boolean)
        Dim lioValor As celValores
        Dim lintUltimoIn As Byte

        For Each oId As celValores In lioColumnas
            lioValor = oId
            ' Starts at 1 and is cleared to 0 when a matching Indice is found in the right list.
            lintUltimoIn = 1

            For Each loFormato As celValores In RightList.Items
                If loFormato.Indice = lioValor.Indice Then
                    lintUltimoIn = 0
                End If
            Next

            If lintUltimoIn = 1 Then
                RightList.Items.Add(New celValores(lioValor.Indice, lioValor.ColN(1), String.Empty, String.Empty, String.Empty, String.Empty, String.Empty, String.Empty))
                FormManager.Connection.Ejecutar(StringResolver.Decode(-2072601352) & lngValor & StringResolver.Decode(-2072597274) & lioValor.Indice & StringResolver.Decode(-2072596000), False)
            End If
        Next


    End Sub

    ''' <summary>
    ''' The flags give three modes. (True, False) opens the dialog with ID 0 for a new group.
    ''' (False, False) opens the selected group. (True, True) loads the selected group and then
    ''' calls PrepareNewGroup. Both modes that use the selection return silently when nothing is
    ''' selected.
    ''' </summary>
    Private Sub __abrirGrupo(ByVal lboyNuevo As Boolean, ByVal lboyEditar As Boolean)
        Dim llngID As Long

        If Not lboyNuevo Or lboyEditar Then


            llngID = FormManager.Functions.ItemID(LeftList)

            If llngID = 0 Then
                Exit Sub
            End If
        Else
            llngID = 0

        End If


        Using lfrmNuevoGrupo As New frmGrupoTrabajo With {.Name = StringResolver.Decode(-2072601397)}

            ' The group list is handed to the dialog as a ListBox, so the dialog gets a reference
            ' to this form's list.
            lfrmNuevoGrupo.Cargar(llngID, mlngTablaActual, CType(LeftList, ListBox))

            If lboyEditar = True Then
                lfrmNuevoGrupo.PrepareNewGroup()
            End If

            lfrmNuevoGrupo.ShowDialog(FormManager.Home)

        End Using

    End Sub


    Private Sub RightList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles RightList.KeyDown

        Dim liKey As Keys = e.KeyData

        ' KeyData includes modifier keys, so Shift+F3 or Ctrl+Delete match no case and do nothing.
        Select Case liKey
            Case Keys.Add, Keys.F3
                __nuevoGrupoFormato()

            Case Keys.Delete
                __eliminarFormato()

        End Select

    End Sub

End Class
