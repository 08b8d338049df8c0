' A user control for picking an entity and a scope and for keeping a list of numeric codes, with
' its rules set by the process type and committee type of the attached complement object.
' ApplyComplement must run first: it stores that object, which UpdateControlStates, IsFormValid
' and the add handler read, and fills both combos. The host then calls UpdateControlStates to
' enable or clear controls, moves data in and out through the Get/Set pairs, and checks
' IsFormValid. SelectionChanged fires only when the entity selection changes.
Imports DrataLor.Estructuras
Imports DrataLor

Partial Public NotInheritable Class EntityScopeControl


    Private _ComplementoINE As clsComplementoINE

    ''' <summary>
    '''     Event handler cuando hay cambios
    ''' </summary>
    Friend Event SelectionChanged As SelectionChangedHandler

    ''' <summary>
    ''' Calling this again replaces the stored object and refills both combos.
    ''' </summary>
    Friend Sub ApplyComplement(ByVal Complemento As clsComplementoINE)
        Me._ComplementoINE = Complemento
        CargarFormulario()
    End Sub


    Private Sub CargarFormulario()
        AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, False, Nothing)
        ' The scope combo starts disabled until UpdateControlStates enables it for a process type
        ' other than type 1.
        Me.ScopeCombo.Enabled = False

        ' The combos are cleared first so that repeated loads do not duplicate items. The entity
        ' list takes keys 1 to 32 and the scope list takes keys 1 to 2.
        Me.EntityCombo.Items.Clear()
        For ns As Integer = 1 To 32
            Me.EntityCombo.Items.Add(clsComplementoINE.ClaveEntidad(ns))
        Next

        Me.ScopeCombo.Items.Clear()
        For ns As Integer = 1 To 2
            Me.ScopeCombo.Items.Add(clsComplementoINE.Ambito(ns))
        Next

    End Sub

    ''' <summary>
    ''' This name is the key for the language lookups in CargarFormulario and in the add handler's
    ''' message.
    ''' </summary>
    Public ReadOnly Property Nombre() As String
        Get
            Return "Complemento"
        End Get
    End Property


    ''' <summary>
    ''' The first item whose text matches is selected. If none matches, the current selection is
    ''' kept.
    ''' </summary>
    Private Sub SelectComboTexto(ByVal cmb As ComboBox, ByVal texto As String)
        Dim ITem As Integer
        For ITem = 0 To cmb.Items.Count - 1
            If CStr(cmb.Items(ITem)) = texto Then
                cmb.SelectedIndex = ITem
                Exit Sub
            End If
        Next
    End Sub

    Friend Sub UpdateControlStates()
        If Me._ComplementoINE.TipoProceso = clsComplementoINE.TipoProceso(1) Then
            Me.ScopeCombo.SelectedIndex = -1
            Me.ScopeCombo.Enabled = False
        Else
            Me.ScopeCombo.Enabled = True
        End If

        ' Because And binds before Or, codes are allowed for process type 2 or 3, or for type 1
        ' with committee type 2. IsFormValid uses the same condition to require at least one code.
        If Me._ComplementoINE.TipoProceso = clsComplementoINE.TipoProceso(2) Or Me._ComplementoINE.TipoProceso = clsComplementoINE.TipoProceso(3) Or Me._ComplementoINE.TipoProceso = clsComplementoINE.TipoProceso(1) And Me._ComplementoINE.TipoComite = clsComplementoINE.TipoComite(2) Then
            Me.CodeTextBox.Enabled = True
        Else
            ' When codes are not allowed, the list is emptied, so GetValuesAsLongs then returns an
            ' empty array.
            Me.ValuesListBox.Items.Clear()
            Me.CodeTextBox.Enabled = False
            Me.CodeTextBox.Text = String.Empty
        End If
        Me.AddButton.Enabled = Me.CodeTextBox.Enabled
    End Sub

    ''' <summary>
    ''' This returns an empty string when nothing is selected, for example after process type 1
    ''' cleared the scope.
    ''' </summary>
    Friend Function GetSelectedScope() As String
        If Me.ScopeCombo.SelectedItem Is Nothing Then
            Return String.Empty
        End If
        Return CStr(Me.ScopeCombo.SelectedItem)
    End Function

    Friend Sub SetSelectedScope(ByVal idioK As String)
        SelectComboTexto(Me.ScopeCombo, idioK)
    End Sub

    Friend Function GetSelectedEntity() As String
        If Me.EntityCombo.SelectedItem Is Nothing Then
            Return String.Empty
        End If
        Return CStr(Me.EntityCombo.SelectedItem)
    End Function


    Friend Sub SetSelectedEntity(ByVal ID As String)
        Select Case ID
            Case String.Empty
                ' An empty ID selects the first entity rather than leaving the combo blank.
                Me.EntityCombo.SelectedIndex = 0
            Case Else
                SelectComboTexto(Me.EntityCombo, ID)
        End Select

    End Sub


    Private Sub cmbTipoClave_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles EntityCombo.SelectedIndexChanged
        ' Only entity changes raise the event. Scope changes do not.
        RaiseEvent SelectionChanged(Me)

    End Sub


    Private Sub EliminarComite(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveButton.Click
        ' Or evaluates both sides, but either case alone ends the handler.
        If Me.ValuesListBox.Items.Count = 0 Or Me.ValuesListBox.SelectedItem Is Nothing Then
            Exit Sub
        End If
        Me.ValuesListBox.Items.RemoveAt(Me.ValuesListBox.SelectedIndex)
    End Sub

    Private Sub AgregarComite(ByVal sender As Object, ByVal e As EventArgs) Handles AddButton.Click
        If Me.CodeTextBox.Enabled = True Then
            ' And binds before Or: the value must be digits only, at least 1 and have five digits
            ' for process type 1, six for any other. MaxLength caps entry at six.
            If CLng(Val(Me.CodeTextBox.Text)) < 1 Or Me.CodeTextBox.Text Like "*[!0-9]*" Or Me.CodeTextBox.Text.Length < 5 And Me._ComplementoINE.TipoProceso = clsComplementoINE.TipoProceso(1) Or Me.CodeTextBox.Text.Length < 6 And Me._ComplementoINE.TipoProceso <> clsComplementoINE.TipoProceso(1) Then
                ' With process type 1, "1234" is rejected and "12345" is accepted. With other
                ' types, "12345" is rejected and "123456" is accepted. "000000" fails because Val
                ' gives 0.
                MsgBox(AppGlobals.Languages.MensajePantallaReferencia(Me.Nombre, "296", 4, String.Empty), MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
        End If

        For intcic As Integer = 0 To Me.ValuesListBox.Items.Count - 1
            ' A duplicate code is silently ignored, and the text stays in the box.
            If CStr(Me.ValuesListBox.Items(intcic)) = Me.CodeTextBox.Text Then
                Exit Sub
            End If
        Next
        Me.ValuesListBox.Items.Add(Me.CodeTextBox.Text)
        Me.CodeTextBox.Text = String.Empty
    End Sub

    Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CodeTextBox.KeyPress
        Try
            ' A key passes only if it is a digit or one of the two listed control codes. Any other
            ' key, or any exception, is swallowed by setting Handled.
            If IsNumeric(e.KeyChar.ToString) Or (e.KeyChar.ToString.Length = 1 AndAlso (Asc(e.KeyChar.ToString) = 22 Or Asc(e.KeyChar.ToString) = 8)) Then
                Exit Sub
            End If
            e.Handled = True
        Catch ex As Exception
            e.Handled = True
        End Try
    End Sub


    Friend Function GetValuesAsLongs() As Int64()
        ' The upper bound is Count - 1, so an empty list gives -1 and a zero-length array.
        Dim Lista(Me.ValuesListBox.Items.Count - 1) As Int64
        For cic As Integer = 0 To Me.ValuesListBox.Items.Count - 1
            Lista(cic) = CLng(Me.ValuesListBox.Items(cic))
        Next
        Return Lista
    End Function

    ''' <summary>
    ''' This replaces the current entries and skips the length and range checks that the add handler
    ''' applies.
    ''' </summary>
    Friend Sub SetValuesFromLongs(ByVal ListaSesion() As Int64)
        Me.ValuesListBox.Items.Clear()
        Dim cic As Integer
        For cic = 0 To ListaSesion.Length - 1
            Me.ValuesListBox.Items.Add(CStr(ListaSesion(cic)))
        Next
    End Sub

    Friend Function IsFormValid() As Boolean
        If Me.EntityCombo.SelectedItem Is Nothing OrElse CStr(Me.EntityCombo.SelectedItem) = String.Empty Then
            Return False
        End If
        If Me._ComplementoINE.TipoProceso <> clsComplementoINE.TipoProceso(1) Then
            If Me.ScopeCombo.SelectedItem Is Nothing OrElse CStr(Me.ScopeCombo.SelectedItem) = String.Empty Then
                Return False
            End If
        End If
        If Me._ComplementoINE.TipoProceso = clsComplementoINE.TipoProceso(2) Or Me._ComplementoINE.TipoProceso = clsComplementoINE.TipoProceso(3) Or Me._ComplementoINE.TipoProceso = clsComplementoINE.TipoProceso(1) And Me._ComplementoINE.TipoComite = clsComplementoINE.TipoComite(2) Then
            If Me.ValuesListBox.Items.Count = 0 Then
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The control passes itself so the host can query its selections.
    ''' </summary>
    Friend Delegate Sub SelectionChangedHandler(ByVal sender As EntityScopeControl)
End Class
