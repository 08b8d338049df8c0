' Shows the workflows tied to the current record for one stage, and lets the user open, add or
' remove them. Configure stores the stage taken from ObjetoID in mEtapa. On first load or reset,
' IniciarControles sets the column header and strip buttons and CargarObjetos fills the list. In
' the general stage the list is a fixed, grouped catalogue of workflow types; in the two call
' stages it comes from a database query on the record and stage. ExecuteCommand and
' EditSelectedItem lead to AbrirFlujoTrabajo, which opens a child form whose refresh callback
' depends on the stage.
Imports ClaveCFG.frmDatos
Imports DrataLor.Estructuras

Partial Public NotInheritable Class ReminderPage
    Inherits BaseForm

#Region " C o n s t a n t e s "


#End Region


#Region " V a r i a b l e s "
  Private mFlujoTrabajo As flFlujoTrabajo
  ''' <summary>
  ''' Stage this page shows, read from ObjetoID. It picks the column header, which buttons show,
  ''' where the list rows come from and which form AbrirFlujoTrabajo opens.
  ''' </summary>
  Private mEtapa As flEtapa


#End Region


#Region " M e t o d o s   H e r e n c i a d o s "
  ''' <summary>
  ''' The setup steps run only when a reset is asked for or the page is not loaded yet. IsLoaded is
  ''' set last, so if any step throws, the next Configure call runs setup again.
  ''' </summary>
  Public Overrides Sub Configure(ByVal Reiniciar As Boolean, ByVal ContenidoID As Long, ByVal ObjetoID As Long, ByVal DatoID As Long, ByVal TipoObjeto As dcTipoObjeto)
    MyBase.Configure(Reiniciar, ContenidoID, ObjetoID, DatoID, TipoObjeto)
    ' The stage is stored on every call, even when the list is not rebuilt, so later commands use
    ' the latest stage.
    Me.mEtapa = CType(ObjetoID, flEtapa)

    '-> Si se va a inicializar la pantalla por primera vez o se va a reiniciar toda la pantalla, proceder
    If (Reiniciar = True) Or (Not Me.IsLoaded) Then

      '-> Establecer el Icono de la Pantalla
      Call Me.InitializeList()

      '-> Iniciar los controles del formulario
      Call Me.IniciarControles()

      '-> Cargar los objetos en el formulario
      Call Me.CargarObjetos()

      '-> Marcar Pantalla Inicializada
      Me.IsLoaded = True

    End If

  End Sub

  ''' <summary>
  ''' Setup that depends on mEtapa, so it must run after Configure has stored the stage. A stage not
  ''' listed in the cases leaves the header and buttons unchanged.
  ''' </summary>
  Private Sub IniciarControles()

    '-> Segun la etapa del flujo de trabajo, colocar el valor de la columna principal
    Select Case Me.mEtapa

      Case flEtapa.LlamadoEntrante
        ' The header names the object type that matches the stage: the processing module for
        ' incoming calls and the verification module for outgoing calls.
        Me.ItemListView.Columns.Item(0).Text = FormManager.Variables.MostrarTipoObjeto(dcTipoObjeto.ModuloProcesamiento)

        ' These button keys are the same ones handled by the new-workflow and delete cases in
        ' ExecuteCommand. Both call stages pass True here, and the general stage
        ' below passes False.
        FormManager.Functions.BotonVisible(Me.ItemStrip, StringResolver.Decode(-2072617195), True, True)
        FormManager.Functions.BotonVisible(Me.ItemStrip, StringResolver.Decode(-2072617754), True, True)

      Case flEtapa.LlamadoSaliente
        Me.ItemListView.Columns.Item(0).Text = FormManager.Variables.MostrarTipoObjeto(dcTipoObjeto.ModuloVerificacion)

        FormManager.Functions.BotonVisible(Me.ItemStrip, StringResolver.Decode(-2072617195), True, True)
        FormManager.Functions.BotonVisible(Me.ItemStrip, StringResolver.Decode(-2072617754), True, True)

      Case flEtapa.Ninguna
        Dim CabPrincipal As String = StringResolver.Decode(-2072587006)
        Dim TipoRef As String = String.Empty

        ' The general stage reads its header from the language lookup, keyed by this page's
        ' ScreenName with index 1 and an empty reference type.
        Me.ItemListView.Columns.Item(0).Text = FormManager.Languages.MensajePantallaReferencia(Me.ScreenName, CabPrincipal, 1, TipoRef)

        ' Passing False here hides the two buttons the call stages show, so the general catalogue
        ' offers no add or remove from the strip.
        FormManager.Functions.BotonVisible(Me.ItemStrip, StringResolver.Decode(-2072617195), False, True)
        FormManager.Functions.BotonVisible(Me.ItemStrip, StringResolver.Decode(-2072617754), False, True)

    End Select

  End Sub


  ''' <summary>
  ''' Each button key is compared with a decoded string, and an unmatched key does nothing.
  ''' </summary>
  Protected Overrides Sub ExecuteCommand(ByVal Bot As String)
    ' Commands that arrive after the form is disposed are dropped before they touch the list or
    ' the connection.
    If Me.IsDisposed Then Exit Sub

    Select Case Bot
      Case StringResolver.Decode(-2072617754)
        Call Me.AbrirFlujoTrabajo(True)

      Case StringResolver.Decode(-2072617155)
        Call Me.AbrirFlujoTrabajo(False)

      Case StringResolver.Decode(-2072617195)
        Dim FlujoTrabajoID As Long = Me.GetSelectedItemId(False, False)

        ' With nothing selected the id is not positive, and no statement is run.
        If FlujoTrabajoID > 0 Then
          ' Both statements are built by appending the selected id, and in the second case fixed
          ' numbers, to decoded text. The list is not reloaded here.
          FormManager.Connection.Ejecutar(StringResolver.Decode(-2072591345) & FlujoTrabajoID & StringResolver.Decode(-2072618526), False)
          FormManager.Connection.Ejecutar(StringResolver.Decode(-2072598887) & FlujoTrabajoID & StringResolver.Decode(-2072623350) & 11 & StringResolver.Decode(-2072623250) & 16, False)
        End If

      ' Reload rebuilds the list from scratch, using the current stage.
      Case StringResolver.Decode(-2072583286)
        Call Me.CargarObjetos()

    End Select
  End Sub

  ''' <summary>
  ''' Editing the selected row takes the same path as the open command and opens the existing
  ''' workflow.
  ''' </summary>
  Protected Overrides Sub EditSelectedItem()
    Call Me.AbrirFlujoTrabajo(False)
  End Sub

  Public Overrides ReadOnly Property ScreenName() As String
    Get
      ' This value also keys the header lookup in IniciarControles.
      Return StringResolver.Decode(-2072604711)
    End Get
  End Property
#End Region


#Region " M e t o d o s   P r i v a d o s "
  ''' <summary>
  ''' BeginListUpdate(True) clears the list before filling, and EndListUpdate(False) redraws it, so
  ''' each call gives a full rebuild.
  ''' </summary>
  Private Sub CargarObjetos()
    Dim DRDatos As DataRow
    Dim AbrFlujoTrabajo As String

    '-> Borrar todos los nodos
    Call Me.BeginListUpdate(True)

    With Me.ItemListView

      '-> Grupo 1:
      If Me.mEtapa = flEtapa.Ninguna Then
        ' Three groups are created, and each later item names one of these keys as its group.
        ' Group titles come from the flow display lookup with codes 101 to 103.
        .Groups.Add(StringResolver.Decode(-2072606785), FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), CByte(101)))
        .Groups.Add(StringResolver.Decode(-2072606807), FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), CByte(102)))
        .Groups.Add(StringResolver.Decode(-2072606813), FormManager.Variables.MostrarFlujoTrabajo(StringResolver.Decode(-2072582723), CByte(103)))

        ' Item ids are flFlujoTrabajo values and the names are looked up for RecordId. The open
        ' and edit path then reads the selected id from the list.
        Call Me.AddListItem(flFlujoTrabajo.ContratoNuevo, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.ContratoNuevo), String.Empty, String.Empty, False, StringResolver.Decode(-2072606785), String.Empty, String.Empty)
        Call Me.AddListItem(flFlujoTrabajo.DesistimientoNuevo, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.DesistimientoNuevo), String.Empty, String.Empty, False, StringResolver.Decode(-2072606785), String.Empty, String.Empty)

        ' Client and trainer entries appear only when auditing is enabled. Without it, the second
        ' group stays empty.
        If SessionManager.EnableAudit Then
          Call Me.AddListItem(flFlujoTrabajo.ClienteNuevo, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.ClienteNuevo), String.Empty, String.Empty, False, StringResolver.Decode(-2072606807), String.Empty, String.Empty)
        End If

        If SessionManager.EnableAudit Then
          Call Me.AddListItem(flFlujoTrabajo.CapacitadorNuevo, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.CapacitadorNuevo), String.Empty, String.Empty, False, StringResolver.Decode(-2072606807), String.Empty, String.Empty)
        End If

        Call Me.AddListItem(flFlujoTrabajo.ContratoModificacion, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.ContratoModificacion), String.Empty, String.Empty, False, StringResolver.Decode(-2072606813), String.Empty, String.Empty)
        Call Me.AddListItem(flFlujoTrabajo.ClienteModificacion, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.ClienteModificacion), String.Empty, String.Empty, False, StringResolver.Decode(-2072606813), String.Empty, String.Empty)

        Call Me.AddListItem(flFlujoTrabajo.ContratoCancelacion, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.ContratoCancelacion), String.Empty, String.Empty, False, StringResolver.Decode(-2072606785), String.Empty, String.Empty)
        Call Me.AddListItem(flFlujoTrabajo.DesistimientoCancelacion, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.DesistimientoCancelacion), String.Empty, String.Empty, False, StringResolver.Decode(-2072606785), String.Empty, String.Empty)

        If SessionManager.EnableAudit Then
          Call Me.AddListItem(flFlujoTrabajo.ClienteCancelacion, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.ClienteCancelacion), String.Empty, String.Empty, False, StringResolver.Decode(-2072606807), String.Empty, String.Empty)
        End If

        If SessionManager.EnableAudit Then
          Call Me.AddListItem(flFlujoTrabajo.CapacitadorCancelacion, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.CapacitadorCancelacion), String.Empty, String.Empty, False, StringResolver.Decode(-2072606807), String.Empty, String.Empty)
        End If

        Call Me.AddListItem(flFlujoTrabajo.ContratoFirmasExtras, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.ContratoFirmasExtras), String.Empty, String.Empty, False, StringResolver.Decode(-2072606813), String.Empty, String.Empty)
        Call Me.AddListItem(flFlujoTrabajo.ClienteFirmasExtras, FormManager.Variables.MostrarNombreFlujoTrabajo(FormManager.Connection, Me.RecordId, flFlujoTrabajo.ClienteFirmasExtras), String.Empty, String.Empty, False, StringResolver.Decode(-2072606813), String.Empty, String.Empty)
      Else
        Dim ConTrabs As String = String.Empty
        Dim DTTrabajos As DataTable

        ' The query text is assembled from decoded fragments, fixed numbers, RecordId and the
        ' stage as a byte. So a call-stage list shows only rows for this record and stage.
        ConTrabs = StringResolver.Decode(-2072606819) & 601 & StringResolver.Decode(-2072607110) & Me.RecordId & StringResolver.Decode(-2072622838) & CByte(7) & StringResolver.Decode(-2072622722) & CByte(3) & StringResolver.Decode(-2072607149) & CByte(Me.mEtapa) & StringResolver.Decode(-2072607161)
        ' The second argument to Consultar is the same in every query here; the table is disposed
        ' in the Finally block below.
        DTTrabajos = FormManager.Connection.Consultar(ConTrabs, True)

        Try
          For Each DRDatos In DTTrabajos.Rows
            AbrFlujoTrabajo = CStr(DRDatos.Item(StringResolver.Decode(-2072614497)))

            ' The flag column may be null. The suffix is added only when it is present and equals
            ' 1, so a row with flag 0 or null keeps its plain abbreviation.
            If Not DRDatos.IsNull(StringResolver.Decode(-2072637979)) Then
              If CByte(DRDatos.Item(StringResolver.Decode(-2072637979))) = 1 Then
                AbrFlujoTrabajo = AbrFlujoTrabajo & StringResolver.Decode(-2072599791)
              End If
            End If

            ' The row id column becomes the item id that AbrirFlujoTrabajo later reads back from
            ' the selection.
            Call Me.AddListItem(CLng(DRDatos.Item(StringResolver.Decode(-2072614484))), AbrFlujoTrabajo, String.Empty, String.Empty, False, String.Empty, String.Empty, String.Empty)
          Next
        Finally
          ' Runs even if AddListItem throws partway, so the table is released either way.
          If DTTrabajos Is Nothing = False Then
            DTTrabajos.Dispose()
          End If
        End Try

      End If

    End With

    '-> Redibujar el control
    Call Me.EndListUpdate(False)
  End Sub

  ''' <summary>
  ''' Nuevo True opens an empty form with id 0 and the page's own stage. False opens the selected
  ''' workflow, and in call stages it reads that workflow's stored stage from the database.
  ''' </summary>
  Private Sub AbrirFlujoTrabajo(ByVal Nuevo As Boolean)
    Dim Etapa As flEtapa
    Dim NODATOID As Long

    If Nuevo = False Then
      NODATOID = FormManager.Functions.ItemID(Me.ItemListView)
      ' Editing with no selection quietly does nothing.
      If NODATOID = 0 Then Exit Sub

      ' When mEtapa is not above zero, Etapa keeps its default. The general-stage branch does not
      ' use it.
      If Me.mEtapa > 0 Then
        Using DTEtapa As DataTable = FormManager.Connection.Consultar(StringResolver.Decode(-2072607076) & NODATOID, True)
          ' Expects the query on the selected id to return at least one row, because row 0 is read
          ' directly.
          Etapa = CType(CByte(DTEtapa.Rows(0).Item(StringResolver.Decode(-2072623181))), flEtapa)
        End Using
      End If
    Else
      NODATOID = 0
      Etapa = Me.mEtapa
    End If

    Select Case Me.mEtapa
      Case flEtapa.LlamadoEntrante
        ' Both call stages pass Etapa and a ListRefreshHandler on AddListItem, and use the same argument
        ' order.
        Call FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587743), Me.RecordId, NODATOID, New ListRefreshHandler(AddressOf Me.AddListItem), CUInt(Etapa), 0, Me.ObjectType, Nothing)

      Case flEtapa.LlamadoSaliente
        Call FormManager.OpenOrFocusForm(StringResolver.Decode(-2072587766), Me.RecordId, NODATOID, New ListRefreshHandler(AddressOf Me.AddListItem), CUInt(Etapa), 0, Me.ObjectType, Nothing)

      Case flEtapa.Ninguna
        ' The general stage passes the item id where the call stages pass a stage, and gives no
        ' list handler. Instead it registers RefrescarFlujos to run once the opened window is
        ' saved.
        Call FormManager.OpenOrFocusForm(StringResolver.Decode(-2072641183), Me.RecordId, NODATOID, Nothing, NODATOID, 0, Nothing, New WindowSavedHandler(AddressOf Me.RefrescarFlujos))
    End Select
  End Sub

  ''' <summary>
  ''' Donde is ignored. Only the general stage reloads, because the call stages get their updates
  ''' through AddListItem.
  ''' </summary>
  Private Sub RefrescarFlujos(ByVal Donde As Long)
    ' The check keeps a save from reloading the list after the page has switched to a call stage.
    If Me.mEtapa = flEtapa.Ninguna Then
      '-> Redibujar el control
      Call Me.CargarObjetos()
    End If

  End Sub

#End Region


End Class
