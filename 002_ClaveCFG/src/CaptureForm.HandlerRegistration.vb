' Keeps the callback lists a host registers for record, validation and selection changes, and
' exposes a few read-only views of the control's state. Each Add/Remove pair folds one delegate
' into or out of a multicast field through Delegate.Combine or Delegate.Remove, locked on the
' instance so simultaneous registrations cannot overwrite each other. The WithEvents fields hold
' the child controls whose events this class handles.
Imports System.Runtime.CompilerServices

Friend NotInheritable Partial Class CaptureForm
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Because these are WithEvents, assigning a field detaches its Handles-clause handlers from
    ''' the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents _captura As objCaptura.Captura
    Friend WithEvents _extraOpenButton As System.Windows.Forms.Button
    Friend WithEvents _extraCloseButton As System.Windows.Forms.Button
    Friend WithEvents _extraInfoLabel As System.Windows.Forms.Label
    Friend WithEvents _extraBottomPanel As System.Windows.Forms.Panel
    Friend WithEvents _confirmCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents _extraClearButton As System.Windows.Forms.Button
    Friend WithEvents _extraTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _catalogPanel As System.Windows.Forms.Panel
    Friend WithEvents _catalogPicker As DrataLor.ocxCatalogoFiscal
    Friend WithEvents _catalogLabel As System.Windows.Forms.Label
    Friend WithEvents _fiscalCatalogSecondary As DrataLor.ocxCatalogoFiscal
    Friend WithEvents _fiscalCatalogSecondaryLabel As System.Windows.Forms.Label
    Friend WithEvents _detailPanel2 As System.Windows.Forms.Panel
    Friend WithEvents _detailLabel2 As System.Windows.Forms.Label
    Friend WithEvents _detailTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _fiscalCatalogHintLabel As System.Windows.Forms.Label

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Sub AddRecordChangedHandler(ByVal e As CaptureForm.ItemState)
        ' Combine with an empty field yields e alone, and a Nothing argument leaves the list
        ' unchanged; adding the same handler twice makes it run twice per raise.
        _recordChangedHandlers = CType([Delegate].Combine(_recordChangedHandlers, e), CaptureForm.ItemState)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Sub RemoveRecordChangedHandler(ByVal e As CaptureForm.ItemState)
        ' Remove drops only the last occurrence of e, so a handler added twice needs two calls;
        ' removing the only handler leaves the field Nothing, and removing an unregistered one
        ' changes nothing.
        _recordChangedHandlers = CType([Delegate].Remove(_recordChangedHandlers, e), CaptureForm.ItemState)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Sub AddValidationHandler(ByVal e As CaptureForm.CheckChangedHandler)
        _checkChangedHandler = CType([Delegate].Combine(_checkChangedHandler, e), CaptureForm.CheckChangedHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Sub RemoveValidationHandler(ByVal e As CaptureForm.CheckChangedHandler)
        _checkChangedHandler = CType([Delegate].Remove(_checkChangedHandler, e), CaptureForm.CheckChangedHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Sub AddSelectionChangedHandler(ByVal e As CaptureForm.StateChangedHandler)
        _changeHandler = CType([Delegate].Combine(_changeHandler, e), CaptureForm.StateChangedHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Sub RemoveSelectionChangedHandler(ByVal e As CaptureForm.StateChangedHandler)
        _changeHandler = CType([Delegate].Remove(_changeHandler, e), CaptureForm.StateChangedHandler)
    End Sub

    Public Function IsConfirmChecked() As Boolean
        ' Reads the check box's state live on each call rather than a cached value.
        Return GetAcceptCheckBox().Checked
    End Function

    Public Function GetDisplayText() As String
        ' The text is resolved from the numeric key on every call.
        Return StringResolver.Decode(-2072547108)
    End Function

    Public Function HasUnsavedChanges() As Boolean
        Return _hasChanges
    End Function

    ''' <summary>The id of the record loaded, or of the one the last save inserted.</summary>
    Friend Function GetRecordId() As Long
        Return _endTicks
    End Function
End Class
