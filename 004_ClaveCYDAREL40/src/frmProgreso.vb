Imports System.Windows.Forms

Public Class frmProgreso

  Sub New()

    ' Llamada necesaria para el Diseñador de Windows Forms.
    InitializeComponent()

    ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

  End Sub

  Default Public WriteOnly Property PorAvance(ByVal mPaso As Integer) As Integer
    Set(ByVal value As Integer)
      Me.Progreso.Maximum = value
      Me.Progreso.Step = mPaso
      mModoPaso = mPaso
      mModoPasos = True
    End Set
  End Property

  ' PorPaso and Item set steps the way the default PorAvance does.
  Public WriteOnly Property PorPaso(ByVal mPaso As Integer) As Integer
    Set(ByVal value As Integer)
      Me.PorAvance(mPaso) = value
    End Set
  End Property

  Public WriteOnly Property Item(ByVal mPaso As Integer) As Integer
    Set(ByVal value As Integer)
      Me.PorAvance(mPaso) = value
    End Set
  End Property

  Public WriteOnly Property PorPorcentaje(ByVal mPaso As Double) As Int64
    Set(ByVal value As Int64)
      If value > 0 Then
        ' For example, a total of 400 gives 0.25 per call, so after 200 calls the bar shows 50.
        mValorPorcentual = 100 / value
      End If
      Me.Progreso.Maximum = 100
      mModoPasos = False
      mModoPaso = If(CInt(mPaso) = 0, 1, CInt(mPaso))
    End Set
  End Property

  Private mValorPorcentual As Double
  Private mModoPasos As Boolean
  Private mModoPaso As Integer
  Private n As Integer = 0 'Contador general
  Public Sub Avanzar()
    n = n + 1
    ' mModoPaso starts at 0, so PorAvance or PorPorcentaje must be set before the first call.
    If n Mod mModoPaso = 0 Then
      Me.Refresh()
      If mModoPasos Then
        Me.Progreso.PerformStep()
      Else
        Me.Progreso.Value = mValorPorcentual * n
      End If
    End If
  End Sub

  ' Sets the bar at Valor, counted as calls to Avanzar are.
  Public Sub AvanceActual(ByVal Valor As Integer)
    n = Valor
    If mModoPasos Then
      Me.Progreso.Value = n
    Else
      Me.Progreso.Value = mValorPorcentual * n
    End If
    Me.Refresh()
  End Sub

  Sub MostrarMensaje(ByVal Mensaje As String)
    Me.lblMensaje.Text = Mensaje : Me.Refresh()
  End Sub

End Class
