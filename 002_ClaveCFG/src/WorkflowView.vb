Imports DrataLor.Estructuras

''' <summary>
''' Workflow page and record view: a toolbar (edit, save, cancel) over the capture of one workflow
''' record. The capture sits three levels down (view, body, host) so it can reach the toolbar when
''' it enables or disables itself. A window that hosts the view takes over its toolbar and answers
''' its events; on its own, as a page of MainForm, the view saves through the same toolbar.
''' </summary>
Public Class WorkflowView
    Inherits System.Windows.Forms.UserControl

    Public Event ControlSelected(ByVal mControl As Control)
    Public Event Close()
    Public Event Validating(ByVal Indice As Long, ByRef Cancelado As Boolean)
    Public Event Saved(ByVal mIndice As Long)
    Public Event Delete()
    Public Event Modified(ByVal Valor As Boolean)
    Public Event EditMode(ByVal mCheck As Boolean)

    Private ReadOnly mStrip As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
    Private ReadOnly mBody As New Panel With {.Dock = DockStyle.Fill}
    Private ReadOnly mHost As New Panel With {.Dock = DockStyle.Fill}
    Private ReadOnly mCapture As New CaptureForm With {.Dock = DockStyle.Fill}

    Private mOwnerId As Long
    Private mFlow As flFlujoTrabajo
    Private mPhase As flFase
    Private mStage As flEtapa
    Private mObjectType As dcTipoObjeto
    Private mRecordId As Long
    Private mLoaded As Boolean = False
    Public _hasChanges As Boolean = False

    Public Sub New()
        mHost.Controls.Add(mCapture)
        mBody.Controls.Add(mHost)
        Controls.Add(mBody)
        Controls.Add(mStrip)
        mCapture.AddSelectionChangedHandler(AddressOf OnCaptureChanged)
        AddHandler mCapture.Enter, AddressOf OnCaptureEnter
    End Sub

    ''' <summary>Sets the owner, flow, phase, stage and object type of the records shown.</summary>
    Public Sub Open(ByVal ownerId As Long, ByVal flow As flFlujoTrabajo, ByVal phase As flFase, ByVal stage As flEtapa, ByVal objectType As dcTipoObjeto)
        mOwnerId = ownerId
        mFlow = flow
        mPhase = phase
        mStage = stage
        mObjectType = objectType
        If mStrip.Items.Count = 0 Then
            FormManager.AddSeparator(mStrip, "Manual")
            FormManager.AddToolStripButton(String.Empty, mStrip, "Editar", 4, "Editar", String.Empty, 0, AddressOf Command_Click, 1)
            FormManager.AddToolStripButton(String.Empty, mStrip, "Guardar", 6, "Guardar", String.Empty, 0, AddressOf Command_Click, 1)
            FormManager.AddSeparator(mStrip, "Sistema")
            FormManager.AddToolStripButton(String.Empty, mStrip, "Cancelar", 7, "Cancelar", String.Empty, 0, AddressOf Command_Click, 1)
        End If
    End Sub

    ''' <summary>Loads a record of the open flow into the capture, locked; 0 starts a new one.</summary>
    Public Sub LoadRecord(ByVal recordId As Long)
        mRecordId = recordId
        mCapture.LoadRecord(mObjectType, mOwnerId, 0, recordId, mFlow)
        mCapture.SetLocked(recordId <> 0)
        _hasChanges = False
        mLoaded = True
    End Sub

    ''' <summary>True once a record is loaded; the hosts then keep the view as it is.</summary>
    Public Function CheckDataVersion() As Boolean
        Return mLoaded
    End Function

    Public Function ValidateForm() As Boolean
        Dim cancelled As Boolean = False
        RaiseEvent Validating(mRecordId, cancelled)
        Return Not cancelled
    End Function

    ''' <summary>
    ''' Saves the capture under the owner, with the phase and stage as its series and folio; False
    ''' when its checks refuse the record. As a detail view (True) it only saves; the main view
    ''' (False) first lets its host validate and then reports Saved.
    ''' </summary>
    Public Function SaveRecord(ByVal asDetail As Boolean) As Boolean
        If Not asDetail AndAlso Not ValidateForm() Then Return False
        If Not mCapture.SaveCapture(mOwnerId, mPhase, mStage, False) Then Return False
        mCapture.SaveRecord()
        _hasChanges = False
        mCapture.SetLocked(True)
        mRecordId = mCapture.GetRecordId()
        If Not asDetail Then RaiseEvent Saved(mRecordId)
        Return True
    End Function

    Public Sub SaveAllDetails()
        SaveRecord(True)
    End Sub

    Public Sub AutoSave()
        SaveRecord(True)
    End Sub

    Public Sub StartEdit()
        mCapture.SetLocked(False)
        _hasChanges = True
        RaiseEvent EditMode(True)
    End Sub

    ''' <summary>Drops the edits by loading the record again.</summary>
    Public Sub CancelEdit()
        LoadRecord(mRecordId)
        RaiseEvent Modified(False)
    End Sub

    ''' <summary>Empties the capture for a new record of the same flow.</summary>
    Public Sub ResetDetails()
        FormManager.Functions.LimpiarVentana(mCapture)
        mRecordId = 0
        _hasChanges = False
    End Sub

    Public Function GetDisplayValue() As String
        Return mCapture.GetDisplayText()
    End Function

    Public Sub UnbindFields()
        mCapture.RemoveSelectionChangedHandler(AddressOf OnCaptureChanged)
        RemoveHandler mCapture.Enter, AddressOf OnCaptureEnter
    End Sub

    Public Function GetToolBar() As ToolStrip
        Return mStrip
    End Function

    Public ReadOnly Property ToolBar() As ToolStrip
        Get
            Return mStrip
        End Get
    End Property

    Private Sub Command_Click(ByVal sender As Object, ByVal e As EventArgs)
        Select Case CType(sender, ToolStripItem).Name
            Case "Editar" : StartEdit()
            Case "Guardar" : SaveRecord(False)
            Case "Cancelar"
                If mRecordId = 0 Then
                    RaiseEvent Close()
                Else
                    CancelEdit()
                    RaiseEvent EditMode(False)
                End If
        End Select
    End Sub

    Private Sub OnCaptureChanged(ByVal changed As Boolean)
        _hasChanges = changed
        RaiseEvent Modified(changed)
    End Sub

    Private Sub OnCaptureEnter(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent ControlSelected(mCapture.ActiveControl)
    End Sub
End Class
