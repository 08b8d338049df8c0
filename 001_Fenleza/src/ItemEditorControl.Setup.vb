' Partial Windows Forms user control that declares its child controls and two public events, and
' sets up the window for one object. InitializeWindow stores three ids and an object type in
' members, applies language options to the control under the name from Nombre, then calls
' LoadItems. Reset and DisposeListItems work on the list view from GetItemListView, disposing the
' ItemState objects held in row tags before items are loaded again.
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ItemEditorControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' WithEvents lets any handler in the class that uses a Handles clause attach to these controls
    ''' automatically once the fields are assigned.
    ''' </summary>
    Friend WithEvents _historyTitleLabel As System.Windows.Forms.Label
    Friend WithEvents _buttonClose As System.Windows.Forms.Button
    Friend WithEvents _exportPanel As System.Windows.Forms.Panel
    Friend WithEvents _exportLabel As System.Windows.Forms.Label
    Friend WithEvents _buttonSave As System.Windows.Forms.Button
    Friend WithEvents _codeFilterPanel As System.Windows.Forms.Panel
    Friend WithEvents _codeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _codeInputLabel As System.Windows.Forms.Label
    Friend WithEvents _codeButtonPanel As System.Windows.Forms.Panel
    Friend WithEvents _buttonFilterApply As System.Windows.Forms.Button
    Friend WithEvents _lookupPanel As System.Windows.Forms.Panel
    Friend WithEvents _lookupDetailPanel As System.Windows.Forms.Panel
    Friend WithEvents _buttonAdd As System.Windows.Forms.Button
    Friend WithEvents _lookupActionPanel As System.Windows.Forms.Panel
    Friend WithEvents _buttonEdit As System.Windows.Forms.Button
    Friend WithEvents _closeLabel As System.Windows.Forms.Label
    Friend WithEvents _confirmPanel As System.Windows.Forms.Panel
    Friend WithEvents _buttonDelete As System.Windows.Forms.Button
    Friend WithEvents _cancelPanel As System.Windows.Forms.Panel
    Friend WithEvents _cancelLabel As System.Windows.Forms.Label
    Friend WithEvents _buttonConfirm As System.Windows.Forms.Button
    Friend WithEvents _buttonCancel As System.Windows.Forms.Button
    Friend WithEvents _labelHint As System.Windows.Forms.Label
    Friend WithEvents _panelHints As System.Windows.Forms.Panel
    Friend WithEvents _labelCaption As System.Windows.Forms.Label
    Friend WithEvents _countLabel As System.Windows.Forms.Label
    Friend WithEvents _countPanel As System.Windows.Forms.Panel
    Friend WithEvents _buttonRefresh As System.Windows.Forms.Button
    Friend WithEvents _panelToolbar As System.Windows.Forms.Panel
    Friend WithEvents _errorPanel As System.Windows.Forms.Panel
    Friend WithEvents _errorLabel As System.Windows.Forms.Label
    Friend WithEvents _labelDate As System.Windows.Forms.Label
    Friend WithEvents _panelContent As System.Windows.Forms.Panel
    Friend WithEvents _infoLabel As System.Windows.Forms.Label
    Friend WithEvents _hintLabel As System.Windows.Forms.Label
    Friend WithEvents _hintPanel As System.Windows.Forms.Panel
    Friend WithEvents _buttonHelp As System.Windows.Forms.Button

    ''' <summary>
    ''' Raised with the FlagChangedHandler signature; nothing in this part raises it.
    ''' </summary>
    Public Event ItemChanged As FlagChangedHandler
    Public Event ValueChanged As ActionCallback

    Public Sub InitializeWindow(ByVal iIdObjeto As Long, ByVal iIdGrupo As Long, ByVal iIdSubgrupoPadre As Long, ByVal iTipoGrupo As dcTipoObjeto)
        ' Maps the parameters in order: the object id to WorkflowId, the group id to ProductId and
        ' the parent subgroup id to ObjectId.
        WorkflowId = iIdObjeto
        ProductId = iIdGrupo
        ObjectId = iIdSubgrupoPadre
        _objectType = iTipoGrupo

        ' Runs before LoadItems, so the language options are applied to the control before the
        ' list is filled.
        AppGlobals.Languages.CargarOpcionesVentana(Me, 2, Me.Nombre, False, True, Nothing, True, Nothing)

        LoadItems()
    End Sub

    Public ReadOnly Property Nombre() As String
        Get
            ' The name comes from a numeric key passed to StringDecoder rather than from a
            ' literal.
            Return StringDecoder.GetString(-943661296)
        End Get
    End Property

    Public Sub DisposeListItems()
        For Each iItem As System.Windows.Forms.ListViewItem In GetItemListView().Items
            ' Rows without a tag are skipped, and tags of any other type are left alone. The
            ' ListViewItems themselves stay in the list.
            If iItem.Tag Is Nothing Then GoTo proximaFila
            If TypeOf (iItem.Tag) Is ItemState Then CType(iItem.Tag, ItemState).Dispose()
proximaFila:
        Next
    End Sub

    ''' <summary>
    ''' Loads the list again for the ids of the last InitializeWindow, releasing the old entries.
    ''' </summary>
    Public Sub Reset()
        ' Runs before LoadItems so the current rows' ItemState tags are disposed while they can
        ' still be reached through the list.
        DisposeListItems()
        LoadItems()
    End Sub
End Class
