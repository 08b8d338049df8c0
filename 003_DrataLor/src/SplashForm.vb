' Slides the logo panel back and forth across the frame panel while the splash shows, on a timer
' started by StartAnimation and stopped when the form closes.
Partial Class SplashForm

    Private mbPosCambio As Boolean = False
    Private mPosLado As Integer = 0
    Private mPosMax As Integer
    Private mnAvanzar As Byte = 1

    Public Sub New()
        ' Esta llamada es exigida por el diseñador.
        InitializeComponent()
    End Sub

    Friend Sub StartAnimation()
        AnimationTimer.Start()
    End Sub

    Private Sub tmrColorDesplazar_Tick(sender As Object, e As EventArgs) Handles AnimationTimer.Tick
        ' Direction 1 moves right and 2 moves left, 5 pixels a tick; it flips only once the
        ' position passes 0 or mPosMax, so the logo can overshoot by up to 5 pixels.
        If mnAvanzar = 1 Then mPosLado += 5
        If mnAvanzar = 2 Then mPosLado -= 5

        If mPosLado < 0 Then mnAvanzar = 1
        If mPosLado > mPosMax Then mnAvanzar = 2

        LogoPanel.Left = mPosLado
    End Sub

    Private Sub SplashForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        AnimationTimer.Stop()
    End Sub

    Private Sub SplashForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        mPosMax = FramePanel.Width - LogoPanel.Width
    End Sub

End Class
