Public NotInheritable Class ChipSelector
    Inherits System.Windows.Forms.UserControl

#Region "Miembros COLECCION"
    'Se crea un panel por cada elemento
    Public NotInheritable Class ChipItem
        Implements System.IDisposable

        Private pmdPadre As ChipSelector
        Private pmlFuerzaTam As Boolean = False
        Private pmpPestanya As System.Windows.Forms.Panel
        Private pmbSeleccionada As Boolean
        Private pmpIzquierda As System.Windows.Forms.Panel
        Private pmpSuperior As System.Windows.Forms.Panel
        Private pmpDerecha As System.Windows.Forms.Panel
        Private pmpInferior As System.Windows.Forms.Panel

        Public Key As Long
        Public Name As String
        Public Id As Long
        Public Caption As System.Windows.Forms.Label
        Public Flagged As Boolean = False
        Public Enabled As Boolean = False
        Public Locked As Boolean = False

        Public Sub New(ByVal Lin As Long, _
                       ByVal padre As ChipSelector, _
                       ByVal Nom As String, _
                       ByVal D As String, _
                       ByVal N As Long)

            Me.Key = Lin
            pmdPadre = padre
            Me.Name = D
            Id = N
            pmpPestanya = New System.Windows.Forms.Panel()
            Me.Caption = New System.Windows.Forms.Label()
            pmpIzquierda = New Panel()
            pmpSuperior = New Panel()
            pmpDerecha = New Panel()
            pmpInferior = New Panel()

            With Me.Caption
                .Margin = New System.Windows.Forms.Padding(0)
                .Font = FormManager.Variables.FuenteFichasNormal
                .Text = " " & Nom & " "
                .TextAlign = ContentAlignment.MiddleCenter
                .BackColor = FormManager.Colors.FondoMarco
                .ForeColor = FormManager.Colors.TextoMarco
                .Name = D
                .AutoSize = True
                .Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
                .AutoEllipsis = True
                .Dock = DockStyle.Fill

            End With

            With pmpIzquierda
                .Margin = New System.Windows.Forms.Padding(0)
                .Width = 1
                .BackColor = Color.Black
                .Dock = DockStyle.Left

            End With

            With pmpSuperior
                .Margin = New System.Windows.Forms.Padding(0)
                .Height = 1
                .BackColor = Color.Black
                .Dock = DockStyle.Top

            End With

            With pmpDerecha
                .Margin = New System.Windows.Forms.Padding(0)
                .Width = 1
                .BackColor = Color.Black
                .Dock = DockStyle.Right

            End With

            With pmpInferior
                .Margin = New System.Windows.Forms.Padding(0)
                .Height = 1
                .BackColor = Color.Black
                .Dock = DockStyle.Bottom

            End With

            pmpPestanya.Controls.Add(Me.pmpIzquierda)
            pmpPestanya.Controls.Add(Me.pmpSuperior)
            pmpPestanya.Controls.Add(Me.pmpDerecha)
            pmpPestanya.Controls.Add(Me.pmpInferior)
            pmpPestanya.Controls.Add(Me.Caption)

            With pmpPestanya
                .Margin = New System.Windows.Forms.Padding(1, 1, 1, 0)
                .BackColor = Color.Transparent
                .Name = D
                .AutoSize = True
            End With

            padre.flpPestanyas.Controls.Add(Me.pmpPestanya)

            AddHandler Me.Caption.Click, AddressOf pltSeleccionada
            AddHandler Me.pmpPestanya.Click, AddressOf pltSeleccionada


            'Guardar el botón en la coleccion
            padre.Items.Add(Me, D, Nothing, Nothing)

        End Sub

        Protected Sub ReleaseResources(ByVal disposing As Boolean)

            If Not pmlFuerzaTam AndAlso Me.pmpPestanya IsNot Nothing Then

                Me.pmdPadre.Items.Remove(Me.Name)

                RemoveHandler Me.Caption.Click, AddressOf pltSeleccionada
                RemoveHandler Me.pmpPestanya.Click, AddressOf pltSeleccionada

                Me.pmpPestanya.SuspendLayout()

                Me.pmpPestanya.Controls.Remove(Me.Caption)
                Me.pmpPestanya.Controls.Remove(Me.pmpIzquierda)
                Me.pmpPestanya.Controls.Remove(Me.pmpSuperior)
                Me.pmpPestanya.Controls.Remove(Me.pmpDerecha)
                Me.pmpPestanya.Controls.Remove(Me.pmpInferior)

                Me.Caption.Dispose()
                Me.pmpIzquierda.Dispose()
                Me.pmpSuperior.Dispose()
                Me.pmpDerecha.Dispose()
                Me.pmpInferior.Dispose()

                Me.Caption = Nothing
                Me.pmpIzquierda = Nothing
                Me.pmpSuperior = Nothing
                Me.pmpDerecha = Nothing
                Me.pmpInferior = Nothing

                Me.pmdPadre.flpPestanyas.Controls.Remove(Me.pmpPestanya)

                Me.pmpPestanya.Dispose()
                Me.pmpPestanya = Nothing

            End If
            Me.pmlFuerzaTam = True

        End Sub

        Public Sub Dispose() Implements System.IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)

        End Sub

        Private Sub pltSeleccionada(ByVal sender As System.Object, ByVal e As System.EventArgs)

            Dim lP As ChipItem

            Me.pmdPadre.flpPestanyas.SuspendLayout()

            For Each lP In Me.pmdPadre.Items
                If lP.Name <> Me.Name Then
                    lP.SetSelected(False)
                End If

            Next

            Me.pmdPadre.flpPestanyas.ResumeLayout()

            SetSelected(True)

            Me.pmdPadre.FichaSeleccionada(Me.Name, Me.Key, Me.Id)

        End Sub

        Public Function IsSelected() As Boolean
            Return pmbSeleccionada
        End Function

        Public Sub SetSelected(ByVal value As Boolean)
            pmbSeleccionada = value
            If value = True Then
                Me.Caption.Font = New System.Drawing.Font(Me.Caption.Font, FontStyle.Bold)
                Me.Caption.BackColor = Color.White
                Me.Caption.ForeColor = Color.Black
                Me.pmpInferior.Hide()

                If Me.pmdPadre.pmsRAM.Length > 0 Then
                    'Recordar la ficha activa
                    FormManager.WriteKey("select min(codigo) from rec_pess_vst where lin = " & Me.pmdPadre.pmsRAM & " and cve = " & CStr(Me.pmdPadre.pmlRAM), Key)
                End If
            Else
                Me.Caption.BackColor = FormManager.Colors.FondoMarco
                Me.Caption.ForeColor = FormManager.Colors.TextoMarco
                Me.Caption.Font = New System.Drawing.Font(Me.Caption.Font, FontStyle.Regular)
                Me.pmpInferior.Show()

            End If

        End Sub

    End Class
#End Region

#Region "Delegados del control (no objetos)"
    Public Delegate Sub ChipSelectedHandler(ByVal sFicha As String, ByVal lLin As Long, ByVal lNum As Long)
    Public Delegate Sub ActivateHandler()
#End Region

#Region "Miembros"
    Private pmlRAM As Long
    Private pmsRAM As String

    Public _isReady As Boolean
    Public Items As Collection

#End Region

#Region "Constructor y destructor"
    Public Sub New()

        'Control
        _isReady = False

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

    End Sub
#End Region

#Region "Eventos del control"
    Public Event ChipSelected As ChipSelectedHandler

    Public Event Activate As ActivateHandler

#End Region

#Region "Métodos públicos"

    Public Sub BeginSession(ByVal Elem As String, ByVal Lin As Long)

        Me.pmsRAM = Elem
        Me.pmlRAM = Lin

        Me.Items = New Collection()

        Me.StatusLabel.Font = FormManager.Variables.FuenteFichasNormal
        Me.StatusLabel.Image = FormManager.Functions.IconosGeneral8.Images("arrow4")

        Me.DetailPanel.Hide()

        Me._isReady = True

    End Sub

    Public Sub StartSession(ByVal Lin As Long)

        Dim sSQL As String

        sSQL = String.Empty

        Me.BeginSession(sSQL, Lin)

    End Sub

    Public Sub SetDetailVisible(ByVal bVisible As Boolean)

        If Not Me._isReady Then Return

        Me.DetailPanel.Visible = bVisible

    End Sub

    Public Function GetDisplayName() As String
        Return ""
    End Function

    Public Sub ClearItems()

        Me.flpPestanyas.SuspendLayout()

        If Me.Items IsNot Nothing Then
            While Items.Count > 0
                Dim lBoton As ChipItem = Items.Item(Items.Count)
                lBoton.Dispose()
            End While
        End If

        Me.flpPestanyas.ResumeLayout()

    End Sub

    Public Sub SetHighlighted(ByVal bVal As Boolean)

        If Not Me._isReady Then Return

        If bVal Then

            Me.flpPestanyas.ResumeLayout()

            Me.StatusLabel.Font = FormManager.Variables.FuenteFichasNormal

            Me.DetailPanel.BackColor = FormManager.Colors.FondoEstado
            Me.DetailPanel.BringToFront()

        Else
            Me.flpPestanyas.SuspendLayout()

        End If

    End Sub

    Public Sub AddItem(ByVal Lin As Long, ByVal Sen As String, ByVal elem As String, ByVal Num As Long)

        Dim lBoton As ChipItem
        lBoton = New ChipItem(Lin, Me, elem, Sen, Num)

    End Sub

    Private Sub FichaSeleccionada(ByVal elem As String, ByVal Lin As Long, ByVal Num As Long)

        Application.DoEvents()

        If Me.FindForm() IsNot Nothing Then
            Me.FindForm().Cursor = Cursors.WaitCursor
        End If

        RaiseEvent ChipSelected(elem, Lin, Num)

        If Me.FindForm() IsNot Nothing Then
            Me.FindForm().Cursor = Cursors.Default
        End If

    End Sub

    Public Sub DeselectAll()

        Dim lP As ChipItem

        For Each lP In Me.Items
            lP.SetSelected(False)
        Next

    End Sub

    Private Sub ControlTamanyo(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        If Not Me._isReady Then Return

        Me.RefreshTimer.Stop()
        Me.RefreshTimer.Start()

    End Sub

    Public Sub SetMaxWidth(ByVal lTam As Integer)
        Me.flpPestanyas.MaximumSize = New System.Drawing.Size(lTam, 0)
        Me.flpPestanyas.Size = Me.flpPestanyas.MaximumSize

    End Sub

    Private Sub RefreshTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick

        Me.RefreshTimer.Stop()

        SetMaxWidth(Me.Width)

    End Sub

    Public Sub SelectByName(ByVal elem As String)

        Dim lBoton As ChipItem

        For Each lBoton In Me.Items

            If lBoton.Name = elem Then
                lBoton.SetSelected(True)
                RaiseEvent ChipSelected(lBoton.Name, lBoton.Key, lBoton.Id)
            Else
                lBoton.SetSelected(False)
            End If

        Next

    End Sub

    Public Sub SelectByNumber(ByVal Lin As Long)

        Dim lBoton As ChipItem

        For Each lBoton In Me.Items

            If lBoton.Key = Lin Then
                lBoton.SetSelected(True)
                RaiseEvent ChipSelected(lBoton.Name, lBoton.Key, lBoton.Id)
            Else
                lBoton.SetSelected(False)
            End If

        Next

    End Sub

    Public Sub SelectCurrent()

        Dim lP As ChipItem
        Dim lBoton As ChipItem
        Dim bEncontrada As Boolean

        Dim lClave As Long = CLng(FormManager.ReadKey("select min(codigo) from rec_pess_vst where lin = " & Me.pmsRAM & " and cve = " & CStr(Me.pmlRAM), 1))

        'Si es vacío coloca la primera
        If Me.pmsRAM.Length = 0 Then lClave = 1

        bEncontrada = False

        'Intentar encontrar el mismo
        For Each lP In Me.Items

            If lP.Key = lClave Then
                lP.SetSelected(True)
                RaiseEvent ChipSelected(lP.Name, lP.Key, lP.Id)
                bEncontrada = True
            Else
                lP.SetSelected(False)
            End If

        Next

        If Not bEncontrada Then

            For Each lBoton In Me.Items
                lBoton.SetSelected(True)
                RaiseEvent ChipSelected(lBoton.Name, lBoton.Key, lBoton.Id)
                bEncontrada = True
                Return
            Next

        End If

    End Sub

    Public Function SelectNext(ByVal bCircular As Boolean) As Boolean

        If Me.Items.Count = 0 Then Return False

        For x As Integer = 1 To Me.Items.Count

            If CType(Me.Items.Item(x), ChipItem).IsSelected Then

                Dim Bot As ChipItem

                Bot = Nothing

                If x < Me.Items.Count Then
                    Bot = Me.Items.Item(x + 1)
                Else
                    If Not bCircular Then
                        Bot = Me.Items.Item(1)
                    Else
                        Return False
                    End If
                End If

                CType(Me.Items.Item(x), ChipItem).SetSelected(False)
                Bot.SetSelected(True)

                RaiseEvent ChipSelected(Bot.Name, Bot.Key, Bot.Id)
                Bot = Nothing

                Exit For

            End If


        Next
        Return True

    End Function


    Public Function SelectPrevious(ByVal bCircular As Boolean) As Boolean

        If Me.Items.Count = 0 Then Return False

        For x As Integer = Me.Items.Count To 1 Step -1

            If CType(Me.Items.Item(x), ChipItem).IsSelected Then

                Dim Bot As ChipItem

                Bot = Nothing

                If x > 1 Then
                    Bot = Me.Items.Item(x - 1)
                Else
                    If Not bCircular Then
                        Bot = Me.Items.Item(Me.Items.Count)
                    Else
                        Return False
                    End If

                End If

                CType(Me.Items.Item(x), ChipItem).SetSelected(False)
                Bot.SetSelected(True)

                RaiseEvent ChipSelected(Bot.Name, Bot.Key, Bot.Id)
                Bot = Nothing

                Exit For

            End If

        Next

        Return True

    End Function

    Public Function GetItemCount() As Integer

        If Not Me._isReady Then Return 0

        Return Me.Items.Count

    End Function

    Private Sub StatusLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusLabel.Click
        RaiseEvent Activate()

    End Sub

    Public Sub LoadFromTable(ByRef RS As System.Data.DataTable, ByVal sCampoParam As String)

        Dim rFila As DataRow

        For Each rFila In RS.Rows
            If rFila.Item("CODIGO") Is System.DBNull.Value Then Continue For

            If Me.Items.Contains("L" & CStr(rFila.Item("CODIGO"))) = False Then
                FormManager.Connection.Ejecutar(sCampoParam & " = '" & Replace(CStr(rFila.Item("CODIGO")), "'", "''") & "'", False)
            End If
        Next

    End Sub

    Public Sub SetItemText(ByVal sCod As String, ByVal sTxt As String)

        Dim lBot As ChipItem

        For Each lBot In Me.Items
            If lBot.Name = sCod Then

                lBot.Caption.Text = sTxt

                Return
            End If

        Next

    End Sub

    Public Function IsFlagged(ByVal sElem As String) As Boolean

        If Not Me._isReady Then Return False

        Dim lBoton As ChipItem
        For Each lBoton In Me.Items

            If lBoton.Name = sElem Then

                Return lBoton.Flagged

            End If

        Next

    End Function

    Public Sub SetFlagged(ByVal sElem As String, ByVal bA As Boolean)

        If Not Me._isReady Then Return

        Dim lBoton As ChipItem
        For Each lBoton In Me.Items

            If lBoton.Name = sElem Then
                lBoton.Flagged = bA
                Return

            End If

        Next
    End Sub

    Public Function IsFlaggedById(ByVal lLin As Long) As Boolean

        If Not Me._isReady Then Return False

        Dim lBoton As ChipItem
        For Each lBoton In Me.Items

            If lBoton.Id = lLin Then

                Return lBoton.Flagged

            End If
        Next

    End Function

    Public Sub SetFlaggedById(ByVal lLin As Long, ByVal bA As Boolean)

        If Not Me._isReady Then Return

        Dim lBoton As ChipItem

        For Each lBoton In Me.Items

            If lBoton.Id = lLin Then
                lBoton.Flagged = bA
                Exit For

            End If

        Next

    End Sub

    Public Function IsLocked(ByVal sElem As String) As Boolean

        If Not Me._isReady Then Return False

        Dim lBoton As ChipItem
        For Each lBoton In Me.Items

            If lBoton.Name = sElem Then

                Return lBoton.Locked

            End If

        Next

    End Function

    Public Sub SetLocked(ByVal sElem As String, ByVal bA As Boolean)

        If Not Me._isReady Then Return

        Dim lBoton As ChipItem
        For Each lBoton In Me.Items

            If lBoton.Name = sElem Then
                lBoton.Locked = bA
                Return

            End If

        Next
    End Sub

    Public Function IsLockedById(ByVal lLin As Long) As Boolean

        If Not Me._isReady Then Return False

        Dim lBoton As ChipItem
        For Each lBoton In Me.Items

            If lBoton.Id = lLin Then

                Return lBoton.Locked

            End If
        Next

    End Function

    Public Sub SetLockedById(ByVal lLin As Long, ByVal bA As Boolean)

        If Not Me._isReady Then Return

        Dim lBoton As ChipItem

        For Each lBoton In Me.Items

            If lBoton.Id = lLin Then
                lBoton.Locked = bA
                Exit For

            End If

        Next

    End Sub

    Public Function IsEnabled(ByVal sElem As String) As Boolean

        If Not Me._isReady Then Return False

        Dim lBoton As ChipItem
        For Each lBoton In Me.Items

            If lBoton.Name = sElem Then

                Return lBoton.Enabled

            End If

        Next

    End Function

    Public Sub SetEnabled(ByVal sElem As String, ByVal bA As Boolean)

        If Not Me._isReady Then Return

        Dim lBoton As ChipItem
        For Each lBoton In Me.Items

            If lBoton.Name = sElem Then
                lBoton.Enabled = bA
                Return

            End If

        Next
    End Sub

    Public Function IsEnabledById(ByVal lLin As Long) As Boolean

        If Not Me._isReady Then Return False

        Dim lBoton As ChipItem
        For Each lBoton In Me.Items

            If lBoton.Id = lLin Then

                Return lBoton.Enabled

            End If
        Next

    End Function

    Public Sub SetEnabledById(ByVal lLin As Long, ByVal bA As Boolean)

        If Not Me._isReady Then Return

        Dim lBoton As ChipItem

        For Each lBoton In Me.Items

            If lBoton.Id = lLin Then
                lBoton.Enabled = bA
                Exit For

            End If

        Next

    End Sub

    Public Sub RemoveItem(ByVal sCod As String)

        Dim lP As ChipItem

        For Each lP In Me.Items

            If lP.Name = sCod Then
                lP.Dispose()
                lP = Nothing
                Return

            End If

        Next

    End Sub

    Public Function GetSelectedName() As String

        Dim lP As ChipItem

        If Not Me._isReady Then Return String.Empty

        For Each lP In Me.Items
            If lP.IsSelected Then
                Return lP.Name

            End If

        Next

        Return String.Empty

    End Function

    Public Function GetSelectedNumber() As Long

        Dim lP As ChipItem

        If Not Me._isReady Then Return 0

        For Each lP In Me.Items
            If lP.IsSelected Then
                Return lP.Id

            End If

        Next

        Return 0

    End Function

    Public Function GetFlaggedNumber() As Long

        Dim lP As ChipItem

        For Each lP In Me.Items
            If lP.Flagged Then
                Return lP.Id
            End If

        Next

        Return 0

    End Function


#End Region

End Class
