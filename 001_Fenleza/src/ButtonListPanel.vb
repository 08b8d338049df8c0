Imports System.Runtime.CompilerServices

Public NotInheritable Class ButtonListPanel

    Private mvarIdSQL As Long
    Private mvarNombreTablaSQL As String
    Private mvarMenuAyuda As objContenidos.clsMensajeAyuda

    Public _isReady As Boolean = False

    Public _buttons As Collection

    Private _buttonSelected As ButtonSelectedHandler
    Private _helpRequested As HelpRequestedHandler

    Public Sub New()
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
        InitializeComponent()
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)> _
    Public Sub AddButtonSelectedHandler(ByVal handler As ButtonSelectedHandler)
        _buttonSelected = CType([Delegate].Combine(_buttonSelected, handler), ButtonSelectedHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)> _
    Public Sub RemoveButtonSelectedHandler(ByVal handler As ButtonSelectedHandler)
        _buttonSelected = CType([Delegate].Remove(_buttonSelected, handler), ButtonSelectedHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)> _
    Public Sub AddHelpRequestedHandler(ByVal handler As HelpRequestedHandler)
        _helpRequested = CType([Delegate].Combine(_helpRequested, handler), HelpRequestedHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)> _
    Public Sub RemoveHelpRequestedHandler(ByVal handler As HelpRequestedHandler)
        _helpRequested = CType([Delegate].Remove(_helpRequested, handler), HelpRequestedHandler)
    End Sub

    Public Sub LoadGroup(ByVal NombreTablaSQL As String, ByVal IdSQL As Long, ByVal Ayuda As objContenidos.clsMensajeAyuda)
        mvarNombreTablaSQL = NombreTablaSQL
        mvarMenuAyuda = Ayuda
        mvarIdSQL = IdSQL

        _buttons = New Collection

        IconLabel.Font = AppGlobals.Variables.FuenteFichasNormal
        IconLabel.Image = AppGlobals.Functions.IconosGeneral8.Images("bandeja_subir.png")

        BadgePanel.Hide()

        _isReady = True
    End Sub


    Public Sub LoadUnnamedGroup(ByVal IdSQL As Long, ByVal Ayuda As objContenidos.clsMensajeAyuda)
        LoadGroup(String.Empty, IdSQL, Ayuda)
    End Sub

    Public WriteOnly Property AgregarVisible() As Boolean
        Set(ByVal value As Boolean)
            If Not _isReady Then Return
            BadgePanel.Visible = value
        End Set
    End Property
    Public ReadOnly Property Nombre() As String
        Get
            Return "menuCascada"
        End Get
    End Property
    Public Sub ClearButtons()
        HeaderPanel.SuspendLayout()

        If (Not _buttons Is Nothing) Then
            Do While _buttons.Count > 0
                DirectCast(Me._buttons(Me._buttons.Count), ListButton).Dispose()
            Loop
        End If

        HeaderPanel.ResumeLayout()
    End Sub

    Public WriteOnly Property Dibujar() As Boolean
        Set(ByVal value As Boolean)


            If Not _isReady Then Return
            If value Then
                HeaderPanel.ResumeLayout()
                IconLabel.Font = AppGlobals.Variables.FuenteFichasNormal
                Me.BadgePanel.BackColor = AppGlobals.ColorPalette.FondoEstado
                Me.BadgePanel.BringToFront()
            Else
                Me.HeaderPanel.SuspendLayout()
            End If

        End Set
    End Property


    Public Sub AddButton(ByVal IdSQL As Long, ByVal Titulo As String, ByVal NombreSQL As String, ByVal Padre As Long, ByVal Ayuda As String)
        Dim miEtiqueta As New ListButton(IdSQL, Me, NombreSQL, Titulo, Padre)
        If Ayuda.Length > 0 And mvarMenuAyuda IsNot Nothing Then Me.mvarMenuAyuda.AgregarMensaje(miEtiqueta.Caption, Ayuda, String.Empty)
    End Sub

    Public Sub AddButtonFromMessage(ByVal NombreSQL As String, ByVal Titulo As String, ByVal Padre As Integer)
        Dim mensajes As String
        Dim ayuda As String = String.Empty
        mensajes = AppGlobals.Languages.MensajePantallaReferencia(NombreSQL, Me.Name.Replace("menuCascada", "itm_"), Padre, ayuda)
        AddButton(Padre, Titulo, mensajes, 0, ayuda)
    End Sub


    Private Sub PresionarBoton(ByVal NombreSQL As String, ByVal Id As Long, ByVal IdPadre As Long)
        Application.DoEvents()
        If FindForm() IsNot Nothing Then FindForm().Cursor = Cursors.WaitCursor

        If _buttonSelected IsNot Nothing Then _buttonSelected.Invoke(NombreSQL, Id, IdPadre)
        If FindForm() IsNot Nothing Then FindForm().Cursor = Cursors.Default
    End Sub
    Public Sub DeselectAll()
        Dim MiBoton As ListButton
        For Each menuCascada As ListButton In Me._buttons
            MiBoton = menuCascada
            MiBoton.Seleccionado = False
        Next
        Return
    End Sub

    Private Sub UserControl1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Not _isReady Then Exit Sub
        ResizeTimer.Stop()
        ResizeTimer.Start()
    End Sub
    Public Sub ApplyWidth(ByVal tnGrande As Integer)
        Me.HeaderPanel.MaximumSize = New System.Drawing.Size(tnGrande, 0)
        Me.HeaderPanel.Size = Me.HeaderPanel.MaximumSize
    End Sub
    Private Sub ResizeTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResizeTimer.Tick
        ResizeTimer.Stop()
        ApplyWidth(Me.Width)
    End Sub


    Public Sub SelectByName(ByVal NombreSQL As String, ByVal PresionarBoton As Boolean)
        For Each menuCascada As ListButton In Me._buttons
            If menuCascada.ItemName = NombreSQL Then
                menuCascada.Seleccionado = True
                If PresionarBoton = False Then
                    If _buttonSelected IsNot Nothing Then _buttonSelected.Invoke(menuCascada.ItemName, menuCascada.Id, menuCascada.Position)
                End If
            Else
                menuCascada.Seleccionado = False
            End If

        Next

    End Sub
    Public Sub SelectById(ByVal IdSQL As Long, ByVal PresionarBoton As Boolean)
        For Each menuCascada As ListButton In Me._buttons
            If menuCascada.Id = IdSQL Then
                menuCascada.Seleccionado = True
                If PresionarBoton = False Then
                    If _buttonSelected IsNot Nothing Then _buttonSelected.Invoke(menuCascada.ItemName, menuCascada.Id, menuCascada.Position)
                End If
            Else
                menuCascada.Seleccionado = False
            End If

        Next

    End Sub
    Public Sub SelectItem(ByVal numIndex As Integer, ByVal PresionarBoton As Boolean, ByVal bnSiNoHay As Boolean)
        If Me._buttons Is Nothing Then Exit Sub

        Dim IdSeleccionar As Long = CLng(AppGlobals.ReadKeyValue("etiquetaSeleccionada." & mvarNombreTablaSQL & ".clave_" & CStr(mvarIdSQL), 1))
        If mvarNombreTablaSQL.Length = 0 Then IdSeleccionar = 1
        If numIndex > 0 Then IdSeleccionar = numIndex

        If bnSiNoHay And Me._buttons.Count > 0 Then IdSeleccionar = DirectCast(Me._buttons(1), ListButton).Id

        Dim miEtiqueta As ListButton
        Dim SiEncontrado As Boolean = False


        For Each miEtiqueta In Me._buttons

            If miEtiqueta.Id = IdSeleccionar Then
                miEtiqueta.Seleccionado = True

                If PresionarBoton = False Then
                    If _buttonSelected IsNot Nothing Then _buttonSelected.Invoke(miEtiqueta.ItemName, miEtiqueta.Id, miEtiqueta.Position)
                End If
                SiEncontrado = True
            Else
                miEtiqueta.Seleccionado = False
            End If
        Next

        If Not SiEncontrado Then
            For Each miEtiqueta In Me._buttons
                miEtiqueta.Seleccionado = True
                If PresionarBoton = False Then
                    If _buttonSelected IsNot Nothing Then _buttonSelected.Invoke(miEtiqueta.ItemName, miEtiqueta.Id, miEtiqueta.Position)
                End If
                SiEncontrado = True
                Exit For
            Next
        End If
    End Sub
    Public Function SelectNext(ByVal SeleccionarPrimero As Boolean) As Boolean
        Dim miEtiqueta As ListButton


        If _buttons.Count = 0 Then Return False
        For numIndex As Integer = 1 To _buttons.Count
            miEtiqueta = _buttons(numIndex)
            If miEtiqueta.Seleccionado Then
                Dim numSiguiente As Integer = 0
                If numIndex < _buttons.Count Then
                    numSiguiente = numIndex + 1
                Else
                    If SeleccionarPrimero = False Then
                        numSiguiente = 1
                    Else
                        Return False
                    End If
                End If

                miEtiqueta = _buttons(numSiguiente)

                DirectCast(_buttons(numIndex), ListButton).Seleccionado = False
                miEtiqueta.Seleccionado = True

                If _buttonSelected IsNot Nothing Then _buttonSelected.Invoke(miEtiqueta.ItemName, miEtiqueta.Id, miEtiqueta.Position)

                miEtiqueta = Nothing

                Exit For
            End If
        Next

        Return True
    End Function
    Public Function SelectPrevious(ByVal SeleccionarUltimo As Boolean) As Boolean
        Dim miEtiqueta As ListButton

        If _buttons.Count = 0 Then Return False

        For numIndex As Integer = _buttons.Count To 1 Step -1
            miEtiqueta = _buttons(numIndex)
            If miEtiqueta.Seleccionado Then


                Dim numAnterior As Integer = 0
                If numIndex > 1 Then
                    numAnterior = numIndex - 1
                Else
                    If SeleccionarUltimo = False Then
                        numAnterior = _buttons.Count
                    Else
                        Return False
                    End If
                End If

                miEtiqueta = _buttons(numAnterior)

                DirectCast(_buttons(numIndex), ListButton).Seleccionado = False
                miEtiqueta.Seleccionado = True

                If _buttonSelected IsNot Nothing Then _buttonSelected.Invoke(miEtiqueta.ItemName, miEtiqueta.Id, miEtiqueta.Position)

                miEtiqueta = Nothing

                Exit For
            End If
        Next

        Return True

    End Function


    Public ReadOnly Property TotalBotones() As Integer
        Get
            If Not _isReady Then Return 0
            Return Me._buttons.Count
        End Get
    End Property

    Private Sub BotonPadreUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles IconLabel.Click
        If _helpRequested IsNot Nothing Then _helpRequested.Invoke()
    End Sub

    Public Sub AddButtonsFromTable(ByRef dt As DataTable, ByVal mvarNombreTablaSQL As String)
        For Each row As DataRow In dt.Rows
            If row("clave") Is DBNull.Value Then Continue For
            If Not _buttons.Contains("idOpcion" & CStr(row("clave"))) Then AppGlobals.Connection.Ejecutar(mvarNombreTablaSQL & ".AgregarBotonMenuCascada(" & CStr(row("clave")) & ")", False)
        Next
    End Sub
    Public Sub SetButtonText(ByVal NombreSQL As String, ByVal Titulo As String)
        For Each menuCascada As ListButton In Me._buttons
            If menuCascada.ItemName = NombreSQL Then
                menuCascada.Caption.Text = Titulo
                Exit For
            End If
        Next

    End Sub
    Default Public Property BotonModificando(ByVal NombreSQL As String) As Boolean
        Get
            If Not _isReady Then Return False

            For Each menuCascada As ListButton In Me._buttons
                If menuCascada.ItemName = NombreSQL Then Return menuCascada.IsModified
            Next
        End Get
        Set(ByVal MenusCascada As Boolean)
            If Not _isReady Then Exit Property
            Dim miEtiqueta As ListButton
            For Each menuCascada As ListButton In Me._buttons
                miEtiqueta = menuCascada
                If miEtiqueta.ItemName = NombreSQL Then
                    miEtiqueta.IsModified = MenusCascada
                    Exit Property
                End If
            Next
        End Set
    End Property
    Default Public Property BotonModificando(ByVal IdSQL As Long) As Boolean
        Get
            If Not _isReady Then Return False

            For Each menuCascada As ListButton In Me._buttons
                If menuCascada.Position = IdSQL Then Return menuCascada.IsModified
            Next
        End Get
        Set(ByVal MenusCascada As Boolean)
            If Not _isReady Then Exit Property
            Dim miEtiqueta As ListButton
            For Each menuCascada As ListButton In Me._buttons
                miEtiqueta = menuCascada
                If miEtiqueta.Position = IdSQL Then
                    miEtiqueta.IsModified = MenusCascada
                    Exit Property
                End If
            Next
        End Set
    End Property
    Public Property BotonCargado(ByVal NombreSQL As String) As Boolean
        Get
            If Not _isReady Then Return False

            For Each menuCascada As ListButton In Me._buttons
                If menuCascada.ItemName = NombreSQL Then Return menuCascada.IsLoaded
            Next
        End Get
        Set(ByVal MenusCascada As Boolean)
            If Not _isReady Then Exit Property
            Dim miEtiqueta As ListButton
            For Each menuCascada As ListButton In Me._buttons
                miEtiqueta = menuCascada
                If miEtiqueta.ItemName = NombreSQL Then
                    miEtiqueta.IsLoaded = MenusCascada
                    Exit Property
                End If
            Next
        End Set
    End Property
    Public Property BotonCargado(ByVal IdSQL As Long) As Boolean
        Get
            If Not _isReady Then Return False

            For Each menuCascada As ListButton In Me._buttons
                If menuCascada.Position = IdSQL Then Return menuCascada.IsLoaded
            Next
        End Get
        Set(ByVal MenusCascada As Boolean)
            If Not _isReady Then Exit Property
            Dim miEtiqueta As ListButton
            For Each menuCascada As ListButton In Me._buttons
                miEtiqueta = menuCascada
                If miEtiqueta.Position = IdSQL Then
                    miEtiqueta.IsLoaded = MenusCascada
                    Exit Property
                End If
            Next
        End Set
    End Property

    Public Property BotonPreparado(ByVal NombreSQL As String) As Boolean
        Get
            If Not _isReady Then Return False

            For Each menuCascada As ListButton In Me._buttons
                If menuCascada.ItemName = NombreSQL Then Return menuCascada.IsPrepared
            Next
        End Get
        Set(ByVal MenusCascada As Boolean)
            If Not _isReady Then Exit Property
            Dim miEtiqueta As ListButton
            For Each menuCascada As ListButton In Me._buttons
                miEtiqueta = menuCascada
                If miEtiqueta.ItemName = NombreSQL Then
                    miEtiqueta.IsPrepared = MenusCascada
                    Exit Property
                End If
            Next
        End Set
    End Property
    Public Property BotonPreparado(ByVal IdSQL As Long) As Boolean
        Get
            If Not _isReady Then Return False

            For Each menuCascada As ListButton In Me._buttons
                If menuCascada.Position = IdSQL Then Return menuCascada.IsPrepared
            Next
        End Get
        Set(ByVal MenusCascada As Boolean)
            If Not _isReady Then Exit Property
            Dim miEtiqueta As ListButton
            For Each menuCascada As ListButton In Me._buttons
                miEtiqueta = menuCascada
                If miEtiqueta.Position = IdSQL Then
                    miEtiqueta.IsPrepared = MenusCascada
                    Exit Property
                End If
            Next
        End Set
    End Property
    Public Sub RemoveButton(ByVal NombreSQL As String)
        For Each menuCascada As ListButton In Me._buttons
            If menuCascada.ItemName = NombreSQL Then
                menuCascada.Dispose()
                Exit For
            End If
        Next
    End Sub
    Public ReadOnly Property BotonSeleccionado() As String
        Get
            If Not _isReady Then Return String.Empty

            For Each menuCascada As ListButton In Me._buttons
                If menuCascada.Seleccionado Then Return menuCascada.ItemName
            Next
            Return String.Empty
        End Get
    End Property


    Public NotInheritable Class ListButton : Implements IDisposable

        Private OwnControl As ButtonListPanel

        Private disposedValue As Boolean = False
        Private mvarPanelGeneral As Panel
        Private mvarSeleccionado As Boolean
        Private marco_izquierda As Panel, marco_arriba As Panel, marco_derecha As Panel, marco_abajo As Panel

        Public Id As Long
        Public ItemName As String
        Public Position As Long
        Public Caption As Label

        Public IsModified As Boolean = False, IsPrepared As Boolean = False, IsLoaded As Boolean = False


        Public Sub New(ByVal IdSQL As Long, ByVal Control As ButtonListPanel, ByVal titulo As String, ByVal Nombre_SQL As String, ByVal padre_op As Long)
            Me.Id = IdSQL
            Me.OwnControl = Control
            Me.ItemName = Nombre_SQL
            Me.Position = padre_op

            Me.mvarPanelGeneral = New Panel
            Me.Caption = New Label
            Me.marco_arriba = New Panel
            Me.marco_abajo = New Panel
            Me.marco_izquierda = New Panel
            Me.marco_derecha = New Panel


            With Me.Caption
                .Margin = New Padding(0)
                .Font = AppGlobals.Variables.FuenteFichasNormal
                .Text = "  " & titulo & "  "
                .TextAlign = ContentAlignment.MiddleCenter
                .BackColor = AppGlobals.ColorPalette.FondoMarco
                .ForeColor = AppGlobals.ColorPalette.TextoMarco
                .Name = Me.ItemName
                .AutoSize = True
                .Padding = New Padding(0, 2, 0, 2)
                .AutoEllipsis = True
                .Dock = DockStyle.Fill
                .TabStop = False
            End With

            With Me.marco_izquierda
                .Margin = New Padding(0)
                .Width = 1
                .BackColor = Color.Black
                .Dock = DockStyle.Left
                .TabStop = False
            End With

            With Me.marco_arriba
                .Margin = New Padding(0)
                .Height = 1
                .BackColor = Color.Black
                .Dock = DockStyle.Top
                .TabStop = False
            End With

            With Me.marco_derecha
                .Margin = New Padding(0)
                .Width = 1
                .BackColor = Color.Black
                .Dock = DockStyle.Right
                .TabStop = False
            End With

            With Me.marco_abajo
                .Margin = New Padding(0)
                .Height = 1
                .BackColor = Color.Black
                .Dock = DockStyle.Bottom
                .TabStop = False
            End With

            With Me.mvarPanelGeneral
                .Controls.Add(Me.marco_izquierda)
                .Controls.Add(Me.marco_arriba)
                .Controls.Add(Me.marco_derecha)
                .Controls.Add(Me.marco_abajo)
                .Controls.Add(Me.Caption)
                .Margin = New Padding(1, 1, 1, 0)
                .BackColor = Color.Transparent
                .Name = Me.ItemName
                .AutoSize = True
                .TabStop = False
            End With

            With Me.OwnControl
                .HeaderPanel.Controls.Add(Me.mvarPanelGeneral)
            End With

            AddHandler Me.Caption.Click, AddressOf Me.PresionarElementooHandler
            AddHandler Me.mvarPanelGeneral.Click, AddressOf Me.PresionarElementooHandler
            OwnControl._buttons.Add(Me, Me.ItemName, Nothing, Nothing)
        End Sub

        Protected Sub ReleaseResources(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If Not Me.mvarPanelGeneral Is Nothing Then
                    Me.OwnControl._buttons.Remove(Me.ItemName)


                    RemoveHandler Me.Caption.Click, AddressOf Me.PresionarElementooHandler
                    RemoveHandler Me.mvarPanelGeneral.Click, AddressOf Me.PresionarElementooHandler

                    Me.mvarPanelGeneral.SuspendLayout()
                    Me.mvarPanelGeneral.Controls.Remove(Me.Caption)

                    Me.mvarPanelGeneral.Controls.Remove(Me.marco_izquierda)
                    Me.mvarPanelGeneral.Controls.Remove(Me.marco_arriba)
                    Me.mvarPanelGeneral.Controls.Remove(Me.marco_derecha)
                    Me.mvarPanelGeneral.Controls.Remove(Me.marco_abajo)

                    Me.Caption.Dispose()
                    Me.marco_izquierda.Dispose()
                    Me.marco_arriba.Dispose()
                    Me.marco_derecha.Dispose()
                    Me.marco_abajo.Dispose()

                    Me.Caption = Nothing
                    Me.marco_izquierda = Nothing
                    Me.marco_arriba = Nothing
                    Me.marco_derecha = Nothing
                    Me.marco_abajo = Nothing

                    Me.OwnControl.HeaderPanel.Controls.Remove(Me.mvarPanelGeneral)
                    Me.mvarPanelGeneral.Dispose()
                    Me.mvarPanelGeneral = Nothing
                End If
            End If
            Me.disposedValue = True
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ReleaseResources(True)
            GC.SuppressFinalize(Me)
        End Sub


        Private Sub PresionarElementooHandler(ByVal sender As Object, ByVal e As System.EventArgs)
            Me.OwnControl.HeaderPanel.SuspendLayout()

            Dim miEtiqueta As ListButton

            For Each menuCascada As ListButton In Me.OwnControl._buttons
                miEtiqueta = menuCascada
                If miEtiqueta.ItemName <> Me.ItemName Then miEtiqueta.Seleccionado = False
            Next

            Me.OwnControl.HeaderPanel.ResumeLayout()

            Me.Seleccionado = True
            Me.OwnControl.PresionarBoton(Me.ItemName, Me.Id, Me.Position)
        End Sub

        Public Property Seleccionado() As Boolean
            Get
                Return mvarSeleccionado
            End Get
            Set(ByVal value As Boolean)
                mvarSeleccionado = value
                If value Then
                    Me.Caption.Font = New Font(Me.Caption.Font, FontStyle.Bold)
                    Me.Caption.BackColor = Color.White
                    Me.Caption.ForeColor = Color.Black

                    Me.marco_abajo.Hide()

                    If Me.OwnControl.mvarNombreTablaSQL.Length > 0 Then
                        AppGlobals.WriteKeyValue("etiquetaSeleccionada." & Me.OwnControl.mvarNombreTablaSQL & ".clave_" & CStr(Me.OwnControl.mvarIdSQL), Me.Id)
                    End If

                Else
                    Me.Caption.BackColor = AppGlobals.ColorPalette.FondoMarco
                    Me.Caption.ForeColor = AppGlobals.ColorPalette.TextoMarco
                    Me.Caption.Font = New Font(Me.Caption.Font, FontStyle.Regular)

                    Me.marco_abajo.Show()
                End If
            End Set
        End Property

    End Class

    Public Delegate Sub ButtonSelectedHandler(ByVal itemName As String, ByVal id As Long, ByVal position As Long)
    Public Delegate Sub HelpRequestedHandler()

End Class
