Imports DrataLor.Estructuras

''' <summary>
''' Workflow page: a toolbar over the capture of one workflow record. The capture sits three
''' levels down (view, body, host) so it can reach the toolbar when it enables or disables itself.
''' </summary>
Public Class WorkflowView
    Inherits System.Windows.Forms.UserControl

    Private ReadOnly mStrip As New ToolStrip With {.Dock = DockStyle.Top, .GripStyle = ToolStripGripStyle.Hidden}
    Private ReadOnly mBody As New Panel With {.Dock = DockStyle.Fill}
    Private ReadOnly mHost As New Panel With {.Dock = DockStyle.Fill}
    Private ReadOnly mCapture As New CaptureForm With {.Dock = DockStyle.Fill}

    Private mOwnerId As Long
    Private mFlow As flFlujoTrabajo
    Private mPhase As flFase
    Private mStage As flEtapa
    Private mObjectType As dcTipoObjeto
    Private mLoaded As Boolean = False
    Public _hasChanges As Boolean = False

    Public Sub New()
        mHost.Controls.Add(mCapture)
        mBody.Controls.Add(mHost)
        Controls.Add(mBody)
        Controls.Add(mStrip)
        mCapture.AddSelectionChangedHandler(AddressOf OnCaptureChanged)
    End Sub

    ''' <summary>Sets the owner, flow, phase, stage and object type of the records shown.</summary>
    Public Sub Open(ByVal ownerId As Long, ByVal flow As flFlujoTrabajo, ByVal phase As flFase, ByVal stage As flEtapa, ByVal objectType As dcTipoObjeto)
        mOwnerId = ownerId
        mFlow = flow
        mPhase = phase
        mStage = stage
        mObjectType = objectType
    End Sub

    ''' <summary>Loads a record of the open flow into the capture; 0 starts a new one.</summary>
    Public Sub LoadRecord(ByVal recordId As Long)
        mCapture.LoadRecord(mObjectType, mOwnerId, 0, recordId, mFlow)
        _hasChanges = False
        mLoaded = True
    End Sub

    ''' <summary>True once a record is loaded; MainForm then keeps the view as it is.</summary>
    Public Function CheckDataVersion() As Boolean
        Return mLoaded
    End Function

    ''' <summary>Saves the capture; False when its checks refuse the record.</summary>
    Public Function SaveRecord(ByVal forClose As Boolean) As Boolean
        If Not mCapture.SaveCapture(mOwnerId, 0, 0, forClose) Then Return False
        mCapture.SaveRecord()
        _hasChanges = False
        Return True
    End Function

    Public Sub AutoSave()
        SaveRecord(False)
    End Sub

    Public Sub UnbindFields()
        mCapture.RemoveSelectionChangedHandler(AddressOf OnCaptureChanged)
    End Sub

    Public Function GetToolBar() As ToolStrip
        Return mStrip
    End Function

    Private Sub OnCaptureChanged(ByVal changed As Boolean)
        _hasChanges = changed
    End Sub
End Class
