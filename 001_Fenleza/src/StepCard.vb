' A card control for one workflow step. Crear places it in a workflow window's card strip and
' registers it in that window's Fichas. Clicking any label or the panel selects only the card with
' this ItemCode and clears every red marker. It then marks this card, its ancestors and its
' descendants through ParentId and ParentType links, and raises Select_, which Crear wired to the
' window's ElementoClick. Crear must run first, because it sets miFomaFlow, which the click and
' marking code read.
Imports DrataLor


Public NotInheritable Class StepCard

    Public Delegate Sub StepChangedHandler(ByVal Sender As StepCard)

    ' Estado (Seleccionado, Marcado)

    Private mSeleccionado As Boolean
    Public Property Seleccionado() As Boolean
        Get
            Return mSeleccionado
        End Get
        Set(ByVal value As Boolean)

            ' Unselected cards take the disabled palette, so False makes the card look inactive
            ' rather than merely unhighlighted.
            mSeleccionado = value

            Dim Fondo As System.Drawing.Color
            Dim Texto As System.Drawing.Color

            If value = True Then
                Fondo = AppGlobals.ColorPalette.FondoSeleccionPrincipal
                Texto = AppGlobals.ColorPalette.TextoSeleccionPrincipal
            Else
                Fondo = AppGlobals.ColorPalette.FondoInhabilitado
                Texto = AppGlobals.ColorPalette.TextoInhabilitado
            End If

            pnl_Fichas.BackColor = Fondo
            Label1.BackColor = Fondo
            Label2.BackColor = Fondo
            Label3.BackColor = Fondo
            Label4.BackColor = Fondo

            pnl_Fichas.ForeColor = Texto
            Label1.ForeColor = Texto
            Label2.ForeColor = Texto
            Label3.ForeColor = Texto
            Label4.ForeColor = Texto
        End Set
    End Property

    ''' <summary>
    ''' Only the strip colour holds this state, so it cannot be read back. Red marks a card on the
    ''' selected chain.
    ''' </summary>
    Public WriteOnly Property Marcar() As Boolean
        Set(ByVal value As Boolean)

            Dim color As System.Drawing.Color

            If value = True Then
                color = Drawing.Color.Red
            Else
                color = Drawing.Color.Transparent
            End If

            pnl_Abajo.BackColor = color
        End Set
    End Property

    Public ItemCode As String

    Private Sub Seleccionado_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click, Label2.Click, Label3.Click, Label4.Click, pnl_Fichas.Click

        ' Clearing every marker first keeps marks from an earlier selection off the new chain.
        ' Crear refuses a key already in Fichas, so one ItemCode matches at most one card it
        ' added.
        For Each flow As StepCard In miFomaFlow.Fichas
            flow.Marcar = False
            If flow.ItemCode = ItemCode Then
                flow.Seleccionado = True
            Else
                flow.Seleccionado = False
            End If
        Next

        ' MarcarOrigen marks Me itself, and MarcarDestino marks only cards below it, so this order
        ' marks the whole chain once.
        MarcarOrigen(Me)
        MarcarDestino(Me)

        RaiseEvent Select_(Me)


    End Sub

    Public Event Select_ As StepChangedHandler


    ''' <summary>
    ''' Walks upward. A card is a parent when its Id and ObjectType equal this card's ParentId and
    ''' ParentType, and each parent found is marked and searched in turn.
    ''' </summary>
    Public Sub MarcarOrigen(ByVal flowFicha As StepCard)

        flowFicha.Marcar = True

        For Each flow As StepCard In miFomaFlow.Fichas

            If flowFicha.ParentId = flow.Id And (flowFicha.ParentType = flow.ObjectType) Then
                flow.Marcar = True
                MarcarOrigen(flow)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Walks downward. For example, a card with Id 5 marks every card whose ParentId is 5 and whose
    ''' ParentType equals its ObjectType, and then those cards' children.
    ''' </summary>
    Public Sub MarcarDestino(ByVal flowFicha As StepCard)

        For Each flow As StepCard In miFomaFlow.Fichas

            If flowFicha.Id = flow.ParentId And (flowFicha.ObjectType = flow.ParentType) Then
                flow.Marcar = True
                MarcarDestino(flow)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Nothing until Crear succeeds.
    ''' </summary>
    Private miFomaFlow As Fenleza.frm_flFlujoTrabajo

    Public Serial As Long
    Public Timestamp As Date
    Public Position As Integer

    Public Id As Long
    Public ObjectType As DrataLor.Estructuras.dcTipoObjeto
    ''' <summary>
    ''' Crear does not set ParentId or ParentType. They stay 0 unless other code assigns them, and
    ''' without them no chain links exist.
    ''' </summary>
    Public ParentId As Long
    Public ParentType As Long
    Friend StepState As DrataLor.Estructuras.flEstadoPaso

    Public Version As Long

    ''' <summary>
    ''' Puts the card of one workflow document in the card strip of the workflow window that holds
    ''' Contenedor, after the cards already there (154 pixels each), keyed in its Fichas by the
    ''' entity. Returns False, and adds nothing, when Contenedor is in no workflow window or the
    ''' entity already has a card.
    ''' </summary>
    Public Function Crear(ByVal Contenedor As Control, ByVal IndiceEntidad As Long, ByVal TipoObjeto As DrataLor.Estructuras.dcTipoObjeto, ByVal IndiceDocumento As Long, ByVal Proyecto As Boolean, ByVal FechaPrevista As DateTime, ByVal Opcional As Integer, ByVal TextoCustomizado As String) As Boolean
        miFomaFlow = TryCast(Contenedor.FindForm(), Fenleza.frm_flFlujoTrabajo)
        If miFomaFlow Is Nothing OrElse miFomaFlow.Fichas.Contains(CStr(IndiceEntidad)) Then Return False

        Serial = IndiceEntidad
        ItemCode = CStr(IndiceEntidad)
        Id = IndiceDocumento
        ObjectType = TipoObjeto
        Timestamp = FechaPrevista

        Label1.Text = AppGlobals.Variables.MostrarTipoObjeto(TipoObjeto)
        Label2.Text = TextoCustomizado
        Label3.Text = AppGlobals.Functions.Formato(FechaPrevista, DrataLor.Estructuras.tvTipoCampo.fcFechaHora, 0, True, False)
        Seleccionado = False

        miFomaFlow.Fichas.Add(Me, ItemCode)
        ' Position is 1-based. The third card added gets Position 3 and sits at X = 2 × 154 = 308.
        Position = miFomaFlow.Fichas.Count
        Location = New System.Drawing.Point((Position - 1) * 154, 5)
        miFomaFlow.PanelTitleBar.Controls.Add(Me)
        ' Each successful Crear adds one handler, so selection reaches the window through
        ' ElementoClick.
        AddHandler Select_, AddressOf miFomaFlow.ElementoClick
        Return True
    End Function

    ''' <summary>Gives the card the focus, as when the user enters it.</summary>
    Public Sub FichasActividad_Enter(ByVal sender As Object)
        Me.Select()
    End Sub

    ''' <summary>Shows the hand cursor over the card, which a click selects.</summary>
    Public Sub FichasActividad_MouseMove(ByVal sender As Object)
        Me.Cursor = Cursors.Hand
    End Sub

End Class
