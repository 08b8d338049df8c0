Partial Public Class PrincipalPRIROLIX
    Inherits Form

    ''' <summary>
    ''' WithEvents lets methods attach through Handles clauses; assigning another control to a field
    ''' moves those handlers to it.
    ''' </summary>
    Friend WithEvents MainPanel As Panel
    Friend WithEvents SidePanel As Panel
    Friend WithEvents FooterPanel As Panel
    Friend WithEvents HeaderPanel As Panel
    Friend WithEvents NavButton As Button

#Region "Formularios Requeridos"

    Friend WithEvents Tracker As WorkflowControl

#End Region

    Friend WithEvents RefreshTimer As Timer
    Friend WithEvents PollTimer As Timer
    Friend WithEvents TrayIcon As NotifyIcon
    Friend WithEvents AnimationTimer As Timer
    Friend WithEvents DetailPanel As Panel
    Friend WithEvents LoadProgress As ProgressBar
    Friend WithEvents StatusLabel As Label
    Friend WithEvents SyncTimer As Timer
    Friend WithEvents HelpTooltip As ToolTip
    Friend WithEvents ClockTimer As Timer
    Friend WithEvents ToolbarPanel As Panel
    Friend WithEvents LeftPanel As Panel
    Friend WithEvents RightPanel As Panel
    Friend WithEvents GridPanel As Panel
    Friend WithEvents FilterPanel As Panel
    Friend WithEvents SearchPanel As Panel
    Friend WithEvents PreviewPanel As Panel
    Friend WithEvents ListPanel As Panel
    Friend WithEvents TreePanel As Panel
    Friend WithEvents EditPanel As Panel
    Friend WithEvents ViewPanel As Panel
    Friend WithEvents SummaryPanel As Panel
    Friend WithEvents InfoPanel As Panel
    Friend WithEvents BannerPanel As Panel
    Friend WithEvents ChartPanel As Panel
    Friend WithEvents HintLabel As Label
    Friend WithEvents CanvasPanel As Panel
    Friend WithEvents CaptionLabel As Label
    Friend WithEvents MenuPanel As Panel
    Friend WithEvents OverlayPanel As Panel
    Friend WithEvents ScrollPanel As Panel
    Friend WithEvents GuidePanel As Panel
    Friend WithEvents SaveButton As Button
    ''' <summary>
    ''' Shadows hides Form.CancelButton, so inside this class the name means this Button field; the
    ''' form's Esc-key cancel button must be set through MyBase.CancelButton.
    ''' </summary>
    Friend Shadows WithEvents CancelButton As Button
    Friend WithEvents ApplyButton As Button
    Friend WithEvents ResetButton As Button
    Friend WithEvents OkButton As Button
    ''' <summary>
    ''' This likewise hides the Boolean Form.HelpButton; the caption-bar help button is reachable
    ''' only through MyBase.HelpButton.
    ''' </summary>
    Friend Shadows WithEvents HelpButton As Button

End Class
