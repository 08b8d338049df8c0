''' <summary>
''' One pending activity (a row of ActividadHttp) shown under its step card in frm_flFlujoTrabajo.
''' _statusFlag 1 marks a control reused by the last load; 0 ones are disposed by the form.
''' </summary>
Public Class FlowActivityControl
    Inherits UserControl

    Friend _statusFlag As Byte

    Private ReadOnly lblActividad As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}

    Public Sub New()
        Me.Height = 22
        Me.Dock = DockStyle.Top
        Me.BorderStyle = BorderStyle.FixedSingle
        Me.Controls.Add(lblActividad)
    End Sub

    ''' <summary>
    ''' Adds the control to the flow area and to the form's Actividades.
    ''' </summary>
    Public Sub AttachTo(ByVal Area As Control)
        Area.Controls.Add(Me)
        Dim Forma As frm_flFlujoTrabajo = TryCast(Area.FindForm(), frm_flFlujoTrabajo)
        If Forma IsNot Nothing Then Forma.Actividades.Add(Me)
    End Sub

    Public Sub LoadActivity(ByVal Fila As DataRow, ByVal Ficha As StepCard)
        Me.Tag = Fila("IndiceEntidad")
        lblActividad.Text = Ficha.ItemCode & " " & CStr(Fila("IndiceEntidad"))
    End Sub

End Class
