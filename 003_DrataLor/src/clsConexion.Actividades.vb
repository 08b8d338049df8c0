' Records activities and their agenda entries, checks work-group permissions, loads and releases
' the serial, lot and pedimento rows of a partida, and finds the condition group in force for a
' service. Activity writes follow one pattern: QueryNamed returns an editable table, a new row is
' added and filled by SetColumnDefaults, ResolveSave persists the table by name, and then the
' row's ihIndice is read back. After an activity is saved, UpsertAgendaEntry adds its agenda
' entry, and in one case RemoveAgendaEntry deletes it. Each public method forwards to a private
' one. Collections built here hold celSerieLotePedimento elements that DescargarSerieLotePedimento
' disposes.
Imports DrataLor.Estructuras
Imports DrataLor.Rutinas

Partial Public Class clsConexion
  Implements IDisposable

#Region "clmcActividad"

  ''' <summary>
  ''' mIndiceObjeto acts as a mode: 0 writes a carActividad row and an agenda entry, 1 removes the
  ''' agenda entry, and other values only update the destination row. For example, an existing
  ''' destination called with 1 stores 1 in diIndiceObjeto and removes the entry.
  ''' </summary>
  Private Sub SaveActivityRecord(ByVal mEmpresa As Long, ByVal mIndiceCliente As Long, ByVal mIndiceUsuario As Long, ByVal mTipoCliente As dcTipoObjeto, ByVal Sistema As Byte, ByVal Mensaje As String, ByVal TipoActividad As acTipoActividad, ByVal mIndiceObjeto As Integer)
    ' Server time, not the local clock, supplies the agenda date.
    Dim Fecha As Date = Me.QueryServerTime
    Dim drDestinatario As DataRow
    Dim IndiceActividad As Long
    Dim drActividad As DataRow
    'Comunicado
    Using dtDestinatario As DataTable = Me.QueryNamed("SELECT * FROM [carDestinatario] WHERE [IndiceEmpresa] = " & CStr(mEmpresa) & " AND [IndiceDestinatario] = " & CStr(mIndiceUsuario) & " AND [TipoDestinatario] = " & CStr(mTipoCliente) & " AND [TipoActividad] = " & CStr(TipoActividad), "carDestinatario", True, False)
      ' The destination key is company, user, client type and activity type, so each combination
      ' has one row at most.
      If dtDestinatario.Rows.Count = 0 Then
        drDestinatario = dtDestinatario.NewRow
        dtDestinatario.Rows.Add(drDestinatario)
        Me.SetColumnDefaults(dtDestinatario, drDestinatario)
        drDestinatario(usIndiceEmpresa) = mEmpresa
        drDestinatario(usIndiceObjeto) = mIndiceUsuario
        drDestinatario(usTipoObjeto) = mTipoCliente
        drDestinatario(diTipoActividad) = TipoActividad
        ' A destination created in this call is always forced into mode 0, so it always gets an
        ' activity and an agenda entry.
        mIndiceObjeto = 0
      Else
        drDestinatario = dtDestinatario.Rows(0)
      End If
      ' Passing -1 leaves the stored diIndiceObjeto as it was.
      If mIndiceObjeto > -1 Then
        drDestinatario(diIndiceObjeto) = mIndiceObjeto
      End If
      drDestinatario(diSistema) = Sistema
      Me.ResolveSave("carDestinatario", True)
      ' ihIndice is read only after ResolveSave, so IndiceActividad is the value the saved row
      ' holds.
      IndiceActividad = CLng(drDestinatario(ihIndice))
    End Using
    'Actividad
    If mIndiceObjeto = 0 Then
      Dim IndiceComunicado As Long
      Dim Comunicado As String
      ' This finds or creates one carActividad row per destination and client, so repeated calls
      ' update that row instead of adding more.
      Using dtActividad As DataTable = Me.QueryNamed("SELECT * FROM [carActividad] WHERE [IndiceActividad] = " & CStr(IndiceActividad) & " AND [TipoObjeto] = " & CStr(74) & " AND [IndiceObjeto] = " & CStr(mIndiceCliente), "carActividad", True, False)
        If dtActividad.Rows.Count = 0 Then
          drActividad = dtActividad.NewRow
          dtActividad.Rows.Add(drActividad)
          Me.SetColumnDefaults(dtActividad, drActividad)
          drActividad(acIndice) = IndiceActividad
          drActividad(acTipoObjeto) = dcTipoObjeto.RevisionParametro
          drActividad(acIndiceObjeto) = mIndiceCliente
        Else
          drActividad = dtActividad.Rows(0)
        End If
        ' These fields are overwritten whether the row is new or existing. The client is the
        ' responsible, last user and receiver, and its trimmed name fills acUltimoGrupo, acSistema
        ' and acComunicado.
        drActividad(acDetalle) = Mensaje
        drActividad(acEstadoCorrespondencia) = flEstadoPaso.SinEstado
        drActividad(acIndiceResponsable) = mIndiceCliente
        drActividad(acIndiceUltimoUsuario) = mIndiceCliente
        drActividad(acUltimoGrupo) = DataQueries.GetTrimmedNameById(Me, mIndiceCliente)
        drActividad(acIndiceReceptor) = mIndiceCliente
        drActividad(acSistema) = DataQueries.GetTrimmedNameById(Me, mIndiceCliente)
        drActividad(acComunicado) = DataQueries.GetTrimmedNameById(Me, mIndiceCliente)
        Me.ResolveSave("carActividad", True)
        IndiceComunicado = CLng(drActividad(ihIndice))
        ' The receiver index is wrapped in tag markers; receptor 25 gives "&0 \tag25\ptag0&",
        ' which becomes the agenda text.
        Comunicado = "&0 \tag" & CStr(drActividad(acIndiceReceptor)) & "\ptag0&"
      End Using
      ' Only Aviso and AdquirirDocumentos get an agenda entry; other activity types keep the saved
      ' row with no entry.
      Select Case TipoActividad
        Case acTipoActividad.Aviso
          Me.UpsertAgendaEntry(mEmpresa, IndiceComunicado, dcTipoObjeto.Aviso, Fecha, Comunicado, String.Empty, 3, mTipoCliente, dcTipoObjeto.Aviso, 0)
        Case acTipoActividad.AdquirirDocumentos
          Me.UpsertAgendaEntry(mEmpresa, IndiceComunicado, dcTipoObjeto.AdquirirDocumento, Fecha, Comunicado, String.Empty, 3, mTipoCliente, dcTipoObjeto.AdquirirDocumento, 0)
      End Select
    ElseIf mIndiceObjeto = 1 Then
      Me.RemoveAgendaEntry(mIndiceUsuario, mTipoCliente)
    End If
  End Sub

  ''' <summary>
  ''' Genera una actividad y su comunicado correspondiente.
  ''' </summary>
  ''' <remarks>Genera las actividades individuales y abre la opción para generar las comunicaciones relacionadas con las actividades.</remarks>
  Public Function GenerarActividadobjeto(ByVal mEmpresa As Long, ByVal mIndiceUsuario As Long, ByVal IndiceCliente As Long, ByVal TipoCliente As dcTipoObjeto, ByVal Mensaje As String, ByVal mFechaProgramacion As Date, ByVal TipoActividad As acTipoActividad, ByVal mTipoObjeto As dcTipoObjeto, ByVal mIndiceObjeto As Long, ByVal Opciones() As Byte, ByVal Etiqueta As String) As Long
    ' Passes every argument unchanged and returns the new activity's index.
    Return Me.InsertActivityRecord(mEmpresa, mIndiceUsuario, IndiceCliente, TipoCliente, Mensaje, mFechaProgramacion, TipoActividad, mTipoObjeto, mIndiceObjeto, Opciones, Etiqueta)
  End Function

  ''' <summary>
  ''' Genera una actividad y su comunicado correspondiente.
  ''' </summary>
  ''' <remarks>Genera las actividades individuales y abre la opción para generar las comunicaciones relacionadas con las actividades.</remarks>
  Private Function InsertActivityRecord(ByVal mEmpresa As Long, ByVal mIndiceUsuario As Long, ByVal mIndiceCliente As Long, ByVal mTipoCliente As dcTipoObjeto, ByVal Mensaje As String, ByVal mFechaProgramacion As Date, ByVal TipoActividad As acTipoActividad, ByVal mTipoObjeto As dcTipoObjeto, ByVal mIndiceObjeto As Long, ByVal Opciones() As Byte, ByVal Etiqueta As String) As Long
    ' Unlike SaveActivityRecord, this always adds a new acActividad row and never looks for an
    ' existing one.
    Dim rt As Long, QueryIndice As String
    Dim drActividad As DataRow
    Using dtActividad As DataTable = Me.QueryNamed("SELECT * FROM [acActividad]", "acActividad", True, False)
      drActividad = dtActividad.NewRow
      dtActividad.Rows.Add(drActividad)
      Me.SetColumnDefaults(dtActividad, drActividad)
      drActividad(acIndiceEmpresa) = mIndiceCliente
      drActividad(acTipoObjeto) = mTipoCliente
      drActividad(acDetalle) = Mensaje
      drActividad(acEstadoCorrespondencia) = flEstadoPaso.SinEstado
      ' The responsible and acSistema come from SecurityProbe.CurrentUser, so the result depends
      ' on who is logged in. The receiver and acComunicado come from mIndiceUsuario.
      drActividad(acIndiceResponsable) = SecurityProbe.CurrentUser.ID
      drActividad(acIndiceReceptor) = mIndiceUsuario
      drActividad(acSistema) = DataQueries.GetTrimmedNameById(Me, SecurityProbe.CurrentUser.ID)
      drActividad(acComunicado) = DataQueries.GetTrimmedNameById(Me, mIndiceUsuario)
      ' The scheduling date is stored in acEstadoActividad and is also the agenda date for
      ' messages.
      drActividad(acEstadoActividad) = mFechaProgramacion
      drActividad(acTipoActividadObjeto) = TipoActividad
      drActividad(acIndiceObjeto) = mIndiceObjeto
      drActividad(acTipoObjetoRelacionado) = mTipoObjeto
      ' Opciones needs at least three elements, or indexing throws; its third element goes to
      ' acOpcion4.
      drActividad(acOpcion1) = Opciones(0)
      drActividad(acOpcion2) = Opciones(1)
      drActividad(acOpcion4) = Opciones(2)
      Me.ResolveSave("acActividad", True)
      rt = CLng(drActividad(ihIndice))
      QueryIndice = "&0 \tag" & CStr(drActividad(acIndiceReceptor)) & "\ptag0&"
    End Using
    ' Only Mensaje activities get an agenda entry, which carries Etiqueta and the client index.
    Select Case TipoActividad
      Case acTipoActividad.Mensaje
        Me.UpsertAgendaEntry(mEmpresa, rt, dcTipoObjeto.Mensaje, mFechaProgramacion, QueryIndice, Etiqueta, 3, mTipoCliente, dcTipoObjeto.Mensaje, mIndiceCliente)
    End Select
    ' The saved row's index is returned whatever the activity type.
    Return rt
  End Function

#End Region

#Region "clmcPermiso"

  Public Function VerificarPermiso(ByVal IndicesGrupoTrabajo As Collection, ByVal IndiceObjeto As Long, ByVal TipoObjeto As dcTipoObjeto, ByVal Seccion As tsSeccion) As Boolean
    Return Me.HasMatchingGroup(IndicesGrupoTrabajo, IndiceObjeto, TipoObjeto, Seccion)
  End Function

  ''' <summary>
  ''' Loads the dcPermiso rows with TipoAcceso 13 for the object, type and section, and compares
  ''' each row's dcGrupo with every group index. It returns True on the first match. No rows or an
  ''' empty Grupo give False, and each Grupo item must convert to Long.
  ''' </summary>
  Private Function HasMatchingGroup(ByVal Grupo As Collection, ByVal IndiceObjeto As Long, ByVal TipoObjeto As dcTipoObjeto, ByVal Seccion As tsSeccion) As Boolean
    Using dtPermiso As DataTable = Me.FillDataTable(Q & "SELECT * FROM [dcPermiso] WHERE [IndiceObjeto] = " & CStr(IndiceObjeto) & " AND [TipoObjeto] = " & CStr(TipoObjeto) & " AND [TipoAcceso] = " & CStr(13) & " AND [Seccion] = " & CStr(Seccion) & Q, True)
      For Each IR As DataRow In dtPermiso.Rows
        For Each IndiceGrupo As Long In Grupo
          If IndiceGrupo = CLng(IR(dcGrupo)) Then Return True
        Next
      Next
    End Using
    Return False
  End Function

#End Region

#Region "clmcRevisionParametro"

  Public Sub CargarIdentificadores(ByRef NumeroIdentificador As Collection, ByVal IndicePartida As Long)
    Me.FillIdentifierCollection(NumeroIdentificador, IndicePartida)
  End Sub

  ''' <summary>
  ''' The caller's collection is cleared first, so old contents are lost even when the query returns
  ''' no rows. Each row adds a celNumeroIdentificador built from acTipoObjeto and usIndiceUbicacion.
  ''' </summary>
  Private Sub FillIdentifierCollection(ByRef Collection As Collection, ByVal Partida As Long)
    Collection.Clear()
    Using dtIdentificador As DataTable = Me.FillDataTable(Q & "SELECT * FROM [ivSerieLotePedimento] WHERE [IndicePartida] = " & CStr(Partida), True)
      For Each IR As DataRow In dtIdentificador.Rows
        Collection.Add(New celNumeroIdentificador(CLng(IR(acTipoObjeto)), CLng(IR(usIndiceUbicacion))), Nothing, Nothing, Nothing)
      Next
    End Using
  End Sub

  ''' <summary>
  ''' Obtiene la colección con las series asociadas a una partida, asi como su cantidad correspondiente
  ''' </summary>
  ''' <param name="IndicePartida">Partida a la que se asociarán las series.</param>
  ''' <returns>Devuelve un Collection de objetos del tipo celSerieLotePedimento</returns>
  Public Function CargarSerieLotePedimento(ByVal IndicePartida As Long) As Collection
    Return Me.BuildLotSeriesCollection(IndicePartida)
  End Function

  ''' <summary>
  ''' Obtiene la colección con las series asociadas a una partida, asi como su cantidad correspondiente
  ''' </summary>
  ''' <param name="IndicePartida">Partida a la que se asociarán las series.</param>
  ''' <returns>Devuelve un Collection de objetos del tipo celSerieLotePedimento</returns>
  Private Function BuildLotSeriesCollection(ByVal IndicePartida As Long) As Collection
    Dim Collection As New Collection, Elemento As celSerieLotePedimento
    ' Partida 0 returns an empty collection without querying.
    If IndicePartida = 0 Then Return Collection
    Using dtSerie As DataTable = Me.FillDataTable(Q & "SELECT * FROM [ivSerieLotePedimento] WHERE [IndicePartida] = " & CStr(IndicePartida), True)
      For Each IR As DataRow In dtSerie.Rows
        ' CByte throws if "pv", "bi" or "cq" is null or outside 0 to 255.
        Elemento = New celSerieLotePedimento(CByte(IR("pv")), CByte(IR("bi")), CByte(IR("cq")))
        With Elemento
          .NumeroSerie = CStr(IR(csSerie))
          .NumeroLote = CStr(IR(csLote))
          ' CDate, CDec and CLng throw on DBNull, so these columns must be filled.
          .FechaCaducidad = CDate(IR(dsCaducidad))
          .FechaFabricacion = CDate(IR(csFecha))
          .NumeroPedimento = CStr(IR(csPedimento))
          .Aduana = CStr(IR(usIndiceAduana))
          .FechaPedimento = CDate(IR(ihIndiceSerieLote))
          .TipoCambio = CDec(IR(ihCantidad))
          ' Val reads only the leading number, so "12abc" gives 12 and text with no leading digits
          ' gives 0, with no exception.
          .NumeroAduana = CLng(Val(IR(dnCantidad)))
          .Cantidad = CDec(IR(dcCantidad))
          .Indice = CLng(IR(ihIndice))
          ' Both movement indexes come from the same column, so after loading the current and
          ' previous entry are equal.
          .IndiceMovimientoEntrada = CLng(IR(asIndice))
          .IndiceMovimientoEntradaAnterior = CLng(IR(asIndice))
          ' NumeroIdentificador must already exist after construction, because its members are
          ' assigned directly.
          .NumeroIdentificador.Identificador = CLng(IR(diIndiceNumeroSerie))
          .NumeroIdentificador.IndiceUbicacion = CLng(IR(ieIndiceParte))
        End With
        Collection.Add(Elemento, Nothing, Nothing, Nothing)
      Next
    End Using
    Return Collection
  End Function

  ''' <summary>
  ''' Libera las series contenidas en la colección y la vacía.
  ''' </summary>
  Public Sub DescargarSerieLotePedimento(ByVal ColeccionSerieLotePedimento As Collection)
    Me.ReleaseLotSeries(ColeccionSerieLotePedimento)
  End Sub

  ''' <summary>
  ''' Libera las series contenidas en la colección y la vacía.
  ''' </summary>
  Private Sub ReleaseLotSeries(ByVal Collection As Collection)
    ' Every element must be a celSerieLotePedimento, or the loop's cast fails. Each element is
    ' disposed before Clear, and the collection stays usable but empty.
    For Each Elemento As celSerieLotePedimento In Collection
      Elemento.Dispose()
    Next
    Collection.Clear()
  End Sub

#End Region

  ''' <summary>
  ''' Returns the dcGrupo of the first condition for the serial-number service whose start and
  ''' expiry dates span today, and sets the dates. Failing that, it uses the first
  ''' scCondicionServicio row whose ihIndiceServicioEmpresa equals the same index. With neither, it
  ''' returns 0. Only the first row of each query counts, and neither query sets an order.
  ''' </summary>
  Public Function IndiceCondicionContratoVigente(ByVal IndiceServicioNumeroSerie As Long, Optional ByRef FechaInicio As Date = Nothing, Optional ByRef FechaVencimiento As Date = Nothing) As Long
    ' Only the date part is compared, so a condition that starts or expires today still counts.
    Dim FechaMaxima As Date = Me.QueryServerTime
    Dim dr1 As DataRow
    Dim dr2 As DataRow
    Using dtCondicion As DataTable = Me.FillDataTable(Q & "SELECT * FROM [scCondicionServicioNumeroSerie] WHERE [ihIndiceServicioNumeroSerie] = " & CStr(IndiceServicioNumeroSerie) & " AND [delFechaInicio] <= " & AppUtilities.FormatDate(FechaMaxima.Date, True) & " AND [delFechaVencimiento] >= " & AppUtilities.FormatDate(FechaMaxima.Date, True) & Q, True)
      '(*)IMPORTANTE: Cambio 18/11/2016 Se condiciono que solo haya una condicion vigente por servicio.
      If dtCondicion.Rows.Count > 0 AndAlso Not dtCondicion.Rows(0).IsNull(dcGrupo) Then
        dr1 = dtCondicion.Rows(0)
        FechaInicio = CDate(dr1(delFechaInicio))
        FechaVencimiento = CDate(dr1(delFechaVencimiento))
        Return CLng(dr1(dcGrupo))
      End If
      Using dtServicio As DataTable = Me.FillDataTable(Q & "SELECT * FROM [scCondicionServicio] WHERE [ihIndiceServicioEmpresa] = " & CStr(IndiceServicioNumeroSerie) & Q, True)
        ' This fallback has no date filter, so its dates may not include today.
        If dtServicio.Rows.Count > 0 AndAlso Not dtServicio.Rows(0).IsNull(dcGrupo) Then
          dr2 = dtServicio.Rows(0)
          FechaInicio = CDate(dr2(delFechaInicio))
          FechaVencimiento = CDate(dr2(delFechaVencimiento))
          Return CLng(dr2(dcGrupo))
        End If
        ' Callers can test for Date.MinValue to see that no condition was found.
        FechaInicio = Date.MinValue
        FechaVencimiento = Date.MinValue
        Return 0
      End Using
    End Using
  End Function

End Class
