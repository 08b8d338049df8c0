' A Windows Forms user control edits one local-tax entry: a tax type picked from a two-item list,
' a name, and minimum and maximum amounts. SetTaxComplement stores the complement data and fills
' the type list, so it must run before SetSelectedTaxType can select an item. Callers read and
' write each field through its Get/Set pair and call IsValid before accepting the entry. Name
' edits raise Changed only once the debounce timer elapses without further typing.
Imports DrataLor.clsConstantes
Imports DrataLor.clsCuentas
Imports System.Runtime.CompilerServices
Imports System.Globalization

Partial Public NotInheritable Class TaxEntryEditor
    Inherits UserControl

    Friend Delegate Sub StateChangedHandler(ByVal sender As TaxEntryEditor)

    Friend Event Changed As StateChangedHandler

    Private mdatCompLocal As DrataLor.Estructuras.clsComplementoImpLocal

    ''' <summary>
    ''' Carga los datos del Complemento de Impuestos Locales.
    ''' datCompLocal (DrataLor.Estructuras.clsComplementoImpLocal) : Datos a mostrar
    ''' </summary>
    ''' <param name="datCompLocal"></param>
    ''' <remarks></remarks>
    Friend Sub SetTaxComplement(ByVal datCompLocal As DrataLor.Estructuras.clsComplementoImpLocal)
        mdatCompLocal = datCompLocal
        InicializarControl()
    End Sub

    Private Sub InicializarControl()
        AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Nombre, False, True, Nothing, False, Nothing)
        TypeComboBox.Items.Clear()
        ' Tax types 1 and 2 land at list positions 0 and 1; GetSelectedTaxType and
        ' SetSelectedTaxType depend on this offset of one.
        For i As Integer = 1 To 2
            TypeComboBox.Items.Add(DrataLor.Estructuras.clsComplementoImpLocal.NombreTipoImpuesto(i))
        Next
    End Sub

    Public ReadOnly Property Nombre As String
        Get
            Return "ImpuestoLocal"
        End Get
    End Property

    ''' <summary>
    ''' Obtiene el Tipo del Impuesto
    ''' </summary>
    ''' <returns>Enumerador TipoImpuesto</returns>
    ''' <remarks></remarks>
    Friend Function GetSelectedTaxType() As Byte
        ' Zero means no type is selected.
        If TypeComboBox.SelectedItem Is Nothing Then
            Return 0
        End If
        ' For example, the second item (index 1) returns type 2.
        Return CByte(TypeComboBox.SelectedIndex() + 1)
    End Function

    ''' <summary>
    ''' Establece el Tipo del Impuesto
    ''' </summary>
    ''' <param name="value">Enumerador TipoImpuesto</param>
    ''' <remarks></remarks>
    Friend Sub SetSelectedTaxType(ByVal value As Byte)
        ' Value 1 selects the first item; value 0 gives index -1, which clears the selection.
        TypeComboBox.SelectedIndex = value - 1
    End Sub

    Friend Function GetMaximum() As Decimal
        Return ParseAmount(MaximumTextBox.Text)
    End Function

    Private Function ParseAmount(ByVal text As String) As Decimal
        Dim result As Decimal
        ' NumberStyles.Number accepts group separators, so text written by SetMaximum or
        ' SetMinimum parses back; text that fails to parse, including blank text, yields 0.
        If Decimal.TryParse(text, NumberStyles.Number, CultureInfo.CurrentCulture, result) Then
            Return result
        End If
        Return 0
    End Function

    Friend Sub SetMaximum(ByVal value As Decimal)
        ' Rounds to two places before formatting, so 1234.567 displays as 1,234.57 under a culture
        ' with comma grouping.
        MaximumTextBox.Text = Format(Decimal.Round(value, 2), "###,###,###,##0.00")
    End Sub

    Friend Function GetMinimum() As Decimal
        Return ParseAmount(MinimumTextBox.Text)
    End Function

    Friend Sub SetMinimum(ByVal value As Decimal)
        MinimumTextBox.Text = Format(Decimal.Round(value, 2), "###,###,###,##0.00")
    End Sub

    Friend Function GetName() As String
        Return NameTextBox.Text
    End Function

    Friend Sub SetName(ByVal value As String)
        NameTextBox.Text = value
    End Sub

    Friend Function IsValid() As Boolean
        If TypeComboBox.SelectedItem Is Nothing Then
            Return False
        End If
        ' Because unparsable text parses to 0, blank or invalid amounts fail here as well as zero
        ' or negative ones.
        If ParseAmount(MinimumTextBox.Text) <= 0 Then
            Return False
        End If
        If ParseAmount(MaximumTextBox.Text) <= 0 Then
            Return False
        End If
        ' A name made only of spaces counts as empty.
        If NameTextBox.Text.Trim().Length = 0 Then
            Return False
        End If
        Return True
    End Function

    Private Sub NameTextBox_TextChanged(sender As Object, e As EventArgs) Handles NameTextBox.TextChanged

        ' Stopping and restarting resets the countdown, so each keystroke delays Changed until
        ' typing pauses.
        DebounceTimer.Stop()
        DebounceTimer.Start()

    End Sub

    Private Sub DebounceTimer_Tick(sender As System.Object, e As System.EventArgs) Handles DebounceTimer.Tick
        ' Stopping first makes the event fire once per burst of edits instead of on every
        ' interval.
        DebounceTimer.Stop()
        RaiseEvent Changed(Me)
    End Sub

End Class
