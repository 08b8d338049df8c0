' Takes values returned by a lookup and user actions on the form, and turns them into field
' contents, list entries, visible panels or stored image bytes. Lookup results either fill a text
' box (first column as text, index as tag) or are appended without duplicates to one of two list
' views. Radio-button state decides which panels and fields show, and a chosen image is scaled
' down and kept as bytes. Most change paths end by setting flag 1 on the record list, which marks
' the data as modified.
Imports DrataLor.Estructuras
Imports DrataLor

Partial Public Class frmFolioFiscal
    Inherits frmDatos

    Private Sub PopulateListView(ByVal indice As Long, ByVal opcion As Integer, ByVal valores As Collection, ByRef cancelar As Boolean)
        Dim lista As ListView

        ' An empty result exits before the modified flag is set.
        If valores.Count = 0 Then Exit Sub
        ' Collection is 1-based, so this is the first result; options 1 and 2 use only this one.
        Dim valor As celValores = valores(1)
        Select Case opcion
            Case 1
                Me.GetTextBox8().Tag = valor.Indice
                Me.GetTextBox8().Text = valor.ColN(1)
            Case 2
                Me.GetModuleTextBox().Tag = valor.Indice
                Me.GetModuleTextBox().Text = valor.ColN(1)
            Case 3, 4
                lista = Nothing
                Select Case opcion
                    Case 3
                        lista = Me.GetCmListView()
                    Case 4
                        lista = Me.GetAliasListView()
                End Select

                Dim elemento As celValores
                For Each elemento In valores
                    ' Keys are "K" plus the index, e.g. index 7 gives "K7", so a value already
                    ' listed is skipped on reselection.
                    If Not lista.Items.ContainsKey("K" & CStr(elemento.Indice)) Then
                        Dim item As New ListViewItem
                        With item
                            .Text = elemento.ColN(1)
                            .Tag = elemento.Indice
                            .Name = "K" & CStr(elemento.Indice)
                        End With
                        lista.Items.Add(item)
                    End If
                Next
                ' Focus moves to the list that just received the entries.
                FormManager.Functions.DarFoco(lista, False)

        End Select

        ' Reached for any option once the collection is non-empty, including options outside 1 to
        ' 4.
        Me.GetRecordList().SetFlaggedById(1, True)

    End Sub
    'Implementar los valores de diferentes campos
    Private Sub RemoveSelectedItem(ByVal opcion As Integer)
        Dim mensaje As String
        Dim mensajeAlias As String
        Select Case opcion
            Case 3
                ' Both list options pass the same decoded text to the screen-message lookup that
                ' QuitarElemento receives.
                mensaje = StringResolver.Decode(-2072613175)
                FormManager.Functions.QuitarElemento(Me.GetCmListView(), FormManager.Languages.MensajePantallaReferencia(Me.Nombre, mensaje, 2, String.Empty))
            Case 4
                mensajeAlias = StringResolver.Decode(-2072613175)
                FormManager.Functions.QuitarElemento(Me.GetAliasListView(), FormManager.Languages.MensajePantallaReferencia(Me.Nombre, mensajeAlias, 2, String.Empty))

        End Select
        Me.GetRecordList().SetFlaggedById(1, True)
    End Sub
    ''' <summary>
    ''' Passes the HTML control's modified state through as the flag value rather than forcing it
    ''' on.
    ''' </summary>
    Private Sub RefreshDisplay(ByVal valor As Boolean) Handles ocx_HTML_II.Modificado
        Me.GetRecordList().SetFlaggedById(1, valor)
    End Sub
    Protected Overrides Sub MostrarGuardar(ByVal Valor As Boolean)
        Me.GetToolbar().MostrarGuardar(Valor)
        ' The two radio buttons are hidden while saving is offered and shown again when it is not.
        Me.GetAlternateRadioButton().Visible = Not Valor
        Me.GetRadioButton3().Visible = Not Valor
        MyBase.MostrarGuardar(Valor)
        ' Set after the base call, so it reflects Nuevo whatever the base class did.
        Me.GetNewOnlyControl().Enabled = Nuevo
    End Sub
    Private Sub UpdateControlVisibility()
        ' Everything optional is hidden first, so each branch below only has to show its own
        ' controls.
        Me.GetCheckBox3().Hide()
        Me.GetPanel5().Hide()
        Me.GetDetailPanel().Hide()
        Me.GetSecondaryPanel().Hide()
        Me.GetExtraPanel().Hide()
        Me.GetTextBox5().Hide()
        Me.GetLabel6().Hide()
        Me.GetLabel5().Hide()
        Me.GetTextBox4().Hide()
        Me.GetTextBox2().Enabled = True
        ' The first checked button in this order wins; if none matches, everything stays hidden
        ' and TextBox2 stays enabled.
        If Me.GetRadioButton4().Checked Then
            Me.GetPanel5().Show()
        ElseIf Me.GetRadioButton3().Checked Then
            Me.GetCheckBox3().Show()
            Me.GetDetailPanel().Show()
            Me.GetTextBox5().Show()
            Me.GetLabel6().Show()
            Me.GetLabel5().Show()
            Me.GetTextBox4().Show()
        ElseIf Me.GetAlternateRadioButton().Checked Then
            Me.GetPanel5().Show()
            Me.GetSecondaryPanel().Show()
            Me.GetLabel5().Show()
            Me.GetTextBox4().Show()
        ElseIf Me.GetNotApplicableRadioButton().Checked Or Me.GetDeniedRadioButton().Checked Then
            Me.GetDetailPanel().Show()
            Me.GetExtraPanel().Show()
            ' TextBox2 is locked and given fixed text for these two choices.
            Me.GetTextBox2().Enabled = False
            Me.GetTextBox2().Text = StringResolver.Decode(-2072635768)
        End If
    End Sub
    Private Sub BrowseImage(ByVal sender As Object, ByVal e As System.EventArgs) Handles _btCertificado.Click
        Dim newHeight As Integer
        Dim newWidth As Integer
        Dim archivo As String
        Dim imagen As Bitmap
        archivo = FormManager.Functions.AbrirArchivo("Seleccione la imagen a aderir en el documento", _
                             "Imágenes", String.Empty, String.Empty)

        If archivo = String.Empty Then Exit Sub
        imagen = New Bitmap(archivo)
        ' Resizes only when both sides exceed 500; e.g. 1000 wide by 800 high takes the wider
        ' branch, giving height 500 and width 500*1000/800 = 625.
        If imagen.Width > 500 And imagen.Height > 500 Then
            If imagen.Height >= imagen.Width Then
                newWidth = 500
                newHeight = ((newWidth * imagen.Size.Height) / imagen.Size.Width)
            End If
            If imagen.Width > imagen.Height Then
                newHeight = 500
                newWidth = ((newHeight * imagen.Size.Width) / imagen.Size.Height)
            End If
            Dim original As Bitmap = imagen
            ' The scaled copy replaces the image, and the bitmap loaded from the file is disposed
            ' straight away.
            imagen = New Bitmap(original, newWidth, newHeight)
            original.Dispose()
        End If

        ' Only the byte form is kept; the bitmap is disposed once it has been converted.
        Me._binaryContent = FormManager.Functions.ImagenBytes(imagen)
        imagen.Dispose()
        Me.GetRecordList().SetFlaggedById(1, True)
        Me.GetStatusLabel().Text = "Se han modificado los datos"
    End Sub
    ''' <summary>
    ''' Ignores both arguments and always marks the data as modified.
    ''' </summary>
    Private Sub RefreshAfterChange(ByVal sender As Object, ByVal valor As Boolean)
        Me.GetRecordList().SetFlaggedById(1, True)
    End Sub
End Class
